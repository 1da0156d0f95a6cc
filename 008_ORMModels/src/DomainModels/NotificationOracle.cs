/*
 * Turns a Notification into a flatter shape. The read flag becomes an integer and the notification
 * type becomes its string name; the other values are copied across unchanged.
 */
using BICoreModels.DomainModel;
using Insight.Database;
using System;

namespace ORMModels.DomainModels
{
    public class NotificationOracle
    {
        public string ID { get; set; } 
        public string UserID { get; set; }
        public string GroupID { get; set; }
        public string Message { get; set; }
        public string Params { get; set; }
        public DateTime TimeStamp { get; set; }
        public int IsRead { get; set; } 
        public string NotificationType { get; set; }

        public NotificationOracle()
        { }
        public NotificationOracle(Notification notif)
        { 
            this.ID = notif.ID;
            this.UserID = notif.UserID;
            this.GroupID = notif.GroupID;
            this.Message = notif.Message;
            this.Params = notif.Params;
            this.TimeStamp = notif.TimeStamp;
            // Only a value equal to true gives 1; anything else gives 0, so a flag built here is
            // always 0 or 1.
            this.IsRead = notif.IsRead == true ? 1 : 0;
            this.NotificationType = notif.NotificationType.ToString();
        }
    }
}
