/*
 * Exception for an error inside the authentication flow; the two message constructors prefix the
 * text with a fixed sentence, while the parameterless and serialization constructors do not.
 */
using System;
using System.Runtime.Serialization;

namespace Auth.Models.Exceptions;

[Serializable]
public class ValidateInFlowException : Exception
{
    public ValidateInFlowException()
    {
    }

    public ValidateInFlowException(string message) : base("An error happened during the authentication flow: " + message)
    {
    }

    public ValidateInFlowException(string message, Exception innerException) : base("An error happened during the authentication flow: " + message, innerException)
    {
    }

    protected ValidateInFlowException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
    }
}
