/*
 * Raised when a class's RTK property is null, empty or whitespace. The class-name constructors
 * build that message around the given name, and the protected constructor supports serialization.
 */
namespace Dratalia.DBProviders.Abstractions;
[Serializable]
public class EmptyRTKException : Exception
{
    public EmptyRTKException() { }

    /// <summary>
    /// For className Foo the message ends with "in Class : Foo".
    /// </summary>
    public EmptyRTKException(string className) : base($"RTK property is set to NULL, Empty or consists of only White Spaces in Class : {className}") { }

    public EmptyRTKException(string className, Exception innerException) : base($"RTK property is set to NULL, Empty or consists of only White Spaces in Class : {className}", innerException) { }

    protected EmptyRTKException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context) { }
}
