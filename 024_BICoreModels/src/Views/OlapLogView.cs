/*
 * Records one log message for a cube and group, with its inner message, timestamp, message type
 * and action type.
 */
using System;

namespace BICoreModels.Views
{
    public class OlapLogView
    {
        public string ID { get; set; }

        public string CubeID { get; set; }

        public string GroupID { get; set; }

        public string Message { get; set; }

        public string InnerMessage { get; set; }

        public DateTime TimeStamp { get; set; }

        public OlapLogMessageType MessageType { get; set; }
        public OlapLogActionType ActionType { get; set; }
    }
}
