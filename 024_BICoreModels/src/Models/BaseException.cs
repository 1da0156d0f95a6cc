/*
 * Defines an application exception base with the usual message, inner-exception and serialization
 * constructors, plus two subclasses for connection and cube-loading failures that pass every
 * argument straight to it.
 */
using System;
using System.Runtime.Serialization;

namespace BICoreModels.Models
{
    public class BaseException : ApplicationException
    {
        public BaseException()
            : base()
        {
        }

        public BaseException(string message)
            : base(message)
        {
        }

        public BaseException(string message, Exception exception)
            : base(message, exception)
        {
        }

        /// <summary>
        /// Rebuilds the exception from serialized data; the subclasses forward their own
        /// serialization constructors here.
        /// </summary>
        protected BaseException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
    /// <summary>
    /// Connection Failure that occurs while trying to connect to the server (SQL, CrossTab, etc.).
    /// </summary>
    public class ConnectionFailureException : BaseException
    {
        public ConnectionFailureException()
            : base()
        {
        }

        public ConnectionFailureException(string message)
            : base(message)
        {
        }

        public ConnectionFailureException(string message, Exception exception)
            : base(message, exception)
        {
        }

        protected ConnectionFailureException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    /// <summary>
    /// Offers only the empty and message constructors, so no inner exception can be attached.
    /// </summary>
    public class CubeLoadingException : BaseException
    {
        public CubeLoadingException()
            : base()
        {
        }

        public CubeLoadingException(string message)
            : base(message)
        {
        }
    }
}
