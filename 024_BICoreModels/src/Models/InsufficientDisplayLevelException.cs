/*
 * Serializable exception with the four standard constructors, each passing its arguments straight
 * to Exception; it derives from Exception directly, so handlers catching BaseException do not
 * catch it.
 */
using System;
using System.Runtime.Serialization;

namespace BICoreModels.Models
{
    [Serializable]
    public class InsufficientDisplayLevelException : Exception
    {
        public InsufficientDisplayLevelException()
        {
        }

        public InsufficientDisplayLevelException(string message)
            : base(message)
        {
        }

        public InsufficientDisplayLevelException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        protected InsufficientDisplayLevelException(
            SerializationInfo info,
            StreamingContext context)
            : base(info, context)
        {
        }
    }
}
