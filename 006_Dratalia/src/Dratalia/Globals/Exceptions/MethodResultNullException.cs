using System;
using System.Runtime.Serialization;

namespace Dratalia.Globals.Exceptions {

  /// <summary>
  /// Thrown when a method returns null where a value is required; every public message takes the
  /// form "The {variableName} returned by the method {methodName} is null."
  /// </summary>
  [Serializable] public class MethodResultNullException : Exception {
    #region Constructors
    /// <summary>
    ///   This is the default constructor.
    /// </summary>
    public MethodResultNullException() {}

    /// <summary>
    ///   This is the explicit message.
    /// </summary>
    /// <param name="variableName">
    ///   The variable name that was returned.
    /// </param>
    /// <param name="methodName">
    ///   The method that returned a null value.
    /// </param>
    /// <param name="innerException">
    ///   The inner exception that caused the exception in the first place.
    /// </param>
    public MethodResultNullException( string variableName, string methodName,
      Exception  innerException )
      : base( $"The {variableName} returned by the method " +
        $"{methodName} is null.", innerException ) {}

    /// <summary>
    ///   This is the explicit message.
    /// </summary>
    /// <param name="variableName">
    ///   The variable name that was returned.
    /// </param>
    /// <param name="methodName">
    ///   The method that returned a null value.
    /// </param>
    public MethodResultNullException( string variableName, string methodName )
      : this( $"The {variableName} returned by the method " +
        $"{methodName} is null." ) { }

    /// <summary>
    ///   This is the explicit message.
    /// </summary>
    /// <param name="variableName">
    ///   The variable name that was returned.
    /// </param>
    /// <param name="methodName">
    ///   The method that returned a null value.
    /// </param>
    /// <param name="message">
    ///   Additional information pertaining to the null result.
    /// </param>
    public MethodResultNullException( string variableName, string methodName,
      string message ) : this( $"The {variableName} returned by the method " +
        $"{methodName} is null. {(string.IsNullOrEmpty( message ) 
          ? string.Empty
          : Environment.NewLine + message)}" ) { }

    /// <summary>
    ///   This constructor is used during serialization of exceptions.
    /// </summary>
    /// <param name="info">
    ///   The serialization info object.
    /// </param>
    /// <param name="context">
    ///   The context of the serialization stream.
    /// </param>
    protected MethodResultNullException( SerializationInfo info,
      StreamingContext context ) : base( info, context ) { }

    /// <summary>
    ///   This is the private constructor called by the public constructors
    ///   above.
    /// </summary>
    /// <param name="message">
    ///   The message to inform the getter of the value.
    /// </param>
    MethodResultNullException( string message ) : base( message ) {}

    #endregion
    #region Utility Methods
    /// <summary>
    /// Guard helper: throws only when value is null and returns normally otherwise, so a caller can
    /// check a result in one line.
    /// </summary>
    public static void ThrowIfNull( object value,
      string variableName,
      string methodName ) {
      // Uses the two-argument constructor, so the exception carries no extra message and no inner
      // exception.
      if ( value == null ) throw new MethodResultNullException( variableName,
        methodName );
    }
    #endregion
  }
}
