/*
 * Exception for a failed discovery-document response, with message, inner-exception and
 * serialization constructors; the protected one rebuilds it from SerializationInfo.
 */
using System;
using System.Runtime.Serialization;

namespace Auth.Models.Exceptions;
[Serializable]
public class DiscoveryDocumentResponseException : Exception
{
    public DiscoveryDocumentResponseException()
    {
    }

    public DiscoveryDocumentResponseException(string message) : base(message)
    {
    }

    public DiscoveryDocumentResponseException(string message, Exception innerException) : base(message, innerException)
    {
    }

    protected DiscoveryDocumentResponseException(SerializationInfo info, StreamingContext context) : base(info, context)
    {
    }
}
