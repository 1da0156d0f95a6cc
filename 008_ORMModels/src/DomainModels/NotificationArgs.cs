/*
 * Bundles the inputs for a notification to several users: a group id, message, params string, user
 * ids, notification type and a list named ExtraParamsForHTML.
 */
using BICoreModels;
using System;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class NotificationArgs
    {
        private string notificationGroupID;
        private string message;
        private string @params;
        /// <summary>
        /// No field is initialized and there is no constructor, so UserIDs and ExtraParamsForHTML
        /// are null until assigned and must be created before anything is added to them.
        /// </summary>
        private List<string> userIDs;
        private NotificationType type;
        private List<string> extraParamsForHTML;

        public string NotificationGroupID
        {
            get { return notificationGroupID; }
            set { notificationGroupID = value; }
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
        public List<string> UserIDs
        {
            get { return userIDs; }
            set { userIDs = value; }
        }
        public NotificationType Type
        {
            get { return type; }
            set { type = value; }
        }
        public List<string> ExtraParamsForHTML
        {
            get { return extraParamsForHTML; }
            set { extraParamsForHTML = value; }
        }
    }
}
