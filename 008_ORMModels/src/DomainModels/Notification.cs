/*
 * Stores one notification for a user or a group: its message text, a params string, a time, a read
 * flag and a notification type. Every member is a plain get/set, and ID passes straight to the
 * base Id with no null check.
 */
using BICoreModels;
using BICoreModels.DomainModel;
using System;

namespace ORMModels.DomainModels
{
    public class Notification : Entity<string>, IAggregateRoot 
    {

        private string userID;
        private string groupID;
        private string message;
        private string @params;
        /// <summary>
        /// DateTime is a value type, so TimeStamp is DateTime.MinValue until it is assigned; isRead
        /// starts false.
        /// </summary>
        private DateTime timeStamp;
        private bool isRead;
        private NotificationType notificationType;

        public Notification()
            : base()
        {
        }


        public new string ID
        {
            get { return Id; }
            set { Id = value; }
        }
        public string UserID
        {
            get { return userID; }
            set { userID = value; }
        }
        public string GroupID
        {
            get { return groupID; }
            set { groupID = value; }
        }
        public string Message
        {
            get { return message; }
            set { message = value; }
        }
        public string Params
        {
            get { return @params; }
            set { @params = value; }
        }
        public DateTime TimeStamp
        {
            get { return timeStamp; }
            set { timeStamp = value; }
        }
        public bool IsRead
        {
            get { return isRead; }
            set { isRead = value; }
        }

        public NotificationType NotificationType
        {
            get { return notificationType; }
            set { notificationType = value; }
        }
    }
}
