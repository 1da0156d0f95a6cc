/*
 * Serializable view models for OLAP log entries: a wrapper around a list of entries, and the
 * single entry itself. OlapLogViewModel copies the ID, cube ID, group ID, both messages, the
 * timestamp and the message and action types one for one. The source can be the OlapLog domain
 * entity or OlapLogView, and both give the same shape.
 */
using BICoreModels;
using ORMModels.DomainModels;
using System;
using System.Collections.Generic;

namespace ORMModels.ViewModels
{
    /// <summary>
    /// The element type below is marked Serializable as well, so the whole list can pass through
    /// serializers that require the flag.
    /// </summary>
    [Serializable]
    public class OlapLogsListViewModel
    {
        /// <summary>
        /// This is null after the parameterless constructor, so callers must assign Models before
        /// adding entries.
        /// </summary>
        private List<OlapLogViewModel> models;

        public List<OlapLogViewModel> Models
        {
            get { return models; }
            set { models = value; }
        }

        public OlapLogsListViewModel()
        {

        }
    }

    [Serializable]
    public class OlapLogViewModel
    {
        private string iD;
        private string? cubeID;
        private string groupID;
        private string message;
        private string innerMessage;
        /// <summary>
        /// The timestamp is copied unchanged from the source, with no time zone conversion.
        /// </summary>
        private DateTime timeStamp;
        private OlapLogMessageType messageType;
        private OlapLogActionType actionType;

        public string ID
        {
            get { return iD; }
            set { iD = value; }
        }
        public string? CubeID
        {
            get { return cubeID; }
            set { cubeID = value; }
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

        public string InnerMessage
        {
            get { return innerMessage; }
            set { innerMessage = value; }
        }

        public DateTime TimeStamp
        {
            get { return timeStamp; }
            set { timeStamp = value; }
        }

        public OlapLogMessageType MessageType
        {
            get { return messageType; }
            set { messageType = value; }
        }

        public OlapLogActionType ActionType
        {
            get { return actionType; }
            set { actionType = value; }
        }

        public OlapLogViewModel()
        {

        }

        /// <summary>
        /// Copies all eight fields. The OlapLogView overload below mirrors it, so a field added to
        /// one needs adding to the other.
        /// </summary>
        public OlapLogViewModel(OlapLog entity)
        {
            this.ID = entity.ID;
            this.CubeID = entity.CubeID;
            this.GroupID = entity.GroupID;
            this.Message = entity.Message;
            this.InnerMessage = entity.InnerMessage;
            this.TimeStamp = entity.TimeStamp;
            this.MessageType = entity.MessageType;
            this.ActionType = entity.ActionType;
        }

        public OlapLogViewModel(BICoreModels.Views.OlapLogView entity)
        {
            this.ID = entity.ID;
            this.CubeID = entity.CubeID;
            this.GroupID = entity.GroupID;
            this.Message = entity.Message;
            this.InnerMessage = entity.InnerMessage;
            this.TimeStamp = entity.TimeStamp;
            this.MessageType = entity.MessageType;
            this.ActionType = entity.ActionType;
        }
    }
}
