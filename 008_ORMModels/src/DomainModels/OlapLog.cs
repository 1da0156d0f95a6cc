/*
 * Records one log entry for a cube: message type, action type, group id, message and inner
 * message, with ID as the inherited Id.
 */
using System;
using BICoreModels.DomainModel;
using BICoreModels;

namespace ORMModels.DomainModels
{
    public class OlapLog : Entity<string>, IAggregateRoot
    {
        public string ID { 
            get => Id; 
            set => Id = value;}
        public OlapLogMessageType MessageType { get; set; }
        public OlapLogActionType ActionType { get; set; }
        public string CubeID { get; set; } = string.Empty;
        public string GroupID { get; set; } = string.Empty;
        public string Message { get; set; } = string.Empty;
        public string InnerMessage { get; set; } = string.Empty;
        /// <summary>
        /// Defaults to the local time at which the object is created; the full constructor replaces
        /// it with its argument.
        /// </summary>
        public DateTime TimeStamp { get; set; } = System.DateTime.Now;

        public OlapLog()
        {
        }

        /// <summary>
        /// String arguments are stored as given, so a null replaces the empty-string default.
        /// </summary>
        public OlapLog(string id, string cubeID, string groupID, string message, string innerMessage, DateTime timeStamp, OlapLogMessageType messageType, OlapLogActionType actionType)
            : this()
        {
            ID = id;
            CubeID = cubeID;
            GroupID = groupID;
            Message = message;
            InnerMessage = innerMessage;
            TimeStamp = timeStamp;
            MessageType = messageType;
            ActionType = actionType;
        }
    }
}
