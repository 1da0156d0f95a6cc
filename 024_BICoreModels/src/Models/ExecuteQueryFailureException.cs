/*
 * Query-execution failure deriving from BaseException, so handlers catching BaseException also
 * catch it; every constructor, including the protected serialization one, forwards unchanged to
 * the base.
 */
using System;
using System.Runtime.Serialization;

namespace BICoreModels.Models
{
    public class ExecuteQueryFailureException : BaseException
    {
        public ExecuteQueryFailureException()
            : base()
        {
        }

        public ExecuteQueryFailureException(string message)
            : base(message)
        {
        }

        public ExecuteQueryFailureException(string message, Exception exception)
            : base(message, exception)
        {
        }

        protected ExecuteQueryFailureException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
