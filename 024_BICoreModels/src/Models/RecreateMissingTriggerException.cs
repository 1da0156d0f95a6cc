/*
 * Exception whose three-argument constructor builds its own message from a trigger name and a
 * table name and keeps the cause as its inner exception.
 */
using System;

namespace BICoreModels.Models
{
    public class RecreateMissingTriggerException : Exception
    {
        public RecreateMissingTriggerException()
        {
        }

        public RecreateMissingTriggerException(string message) : base(message)
        {
        }

        public RecreateMissingTriggerException(string message, Exception innerException) : base(message, innerException)
        {
        }

        /// <summary>
        /// Both names are inserted as given, so a null name appears as empty text in the message.
        /// </summary>
        public RecreateMissingTriggerException(string triggerName, string tableName, Exception innerException) : base($"The trigger {triggerName} was unable to be created on the table {tableName}", innerException)
        {
        }
    }
}
