/*
 * Exception for a failed user-info response; all four constructors pass their arguments unchanged
 * to Exception, including the serialization one.
 */
using System;
using System.Runtime.Serialization;

namespace Auth.Models.Exceptions;

[Serializable]
public class UserInfoResponseException : Exception
{
    public UserInfoResponseException()
    {
    }

    public UserInfoResponseException(string message) : base(message)
    {
    }

    public UserInfoResponseException(string message, Exception innerException) : base(message, innerException)
    {
    }

    protected UserInfoResponseException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
    }
}
