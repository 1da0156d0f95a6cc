/*
 * Exception for an invalid authentication model, with the standard message, inner-exception and
 * serialization constructors.
 */
namespace Dratalia.DBProviders.Abstractions;
[Serializable]
public class InvalidAuthenticationModelException : Exception
{
    public InvalidAuthenticationModelException() { }

    public InvalidAuthenticationModelException(string message) : base(message) { }

    public InvalidAuthenticationModelException(string message, Exception innerException) : base(message, innerException) { }

    /// <summary>
    /// Restores state from serialization data, as ISerializable deserialization requires.
    /// </summary>
    protected InvalidAuthenticationModelException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context) { }
}
