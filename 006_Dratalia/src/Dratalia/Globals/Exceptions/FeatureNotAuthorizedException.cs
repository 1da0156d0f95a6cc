using System;
using System.Runtime.Serialization;

namespace Dratalia.Globals.Exceptions {
  /// <summary>
  ///   This exception class is used when a user is trying to access a
  ///   feature they do not have access to.
  /// </summary>
  [Serializable] public class FeatureNotAuthorizedException : Exception {
    #region Constructors
    /// <summary>
    ///   This is the default constructor.  This will call the base class
    ///   constructor.
    /// </summary>
    public FeatureNotAuthorizedException() {}

    /// <summary>
    ///   This is the explicit constructor.
    /// </summary>
    /// <param name="message">
    ///   The message to show on the exception.
    /// </param>
    public FeatureNotAuthorizedException( string message ) : base( message ) { }

    /// <summary>
    ///   This is the explicit constructor.
    /// </summary>
    /// <param name="message">
    ///   The message to show on the exception.
    /// </param>
    /// <param name="inner">
    ///   The inner exception that caused the problem. This is used when
    ///   re-throwing an exception.
    /// </param>
    public FeatureNotAuthorizedException( string message, Exception inner )
      : base( message, inner ) {}

    /// <summary>
    ///   This constructor is used during serialization of exceptions.
    /// </summary>
    /// <param name="info">
    ///   The serialization info object.
    /// </param>
    /// <param name="context">
    ///   The context of the serialization stream.
    /// </param>
    protected FeatureNotAuthorizedException( SerializationInfo info,
      StreamingContext context ) : base( info, context ) { }
    #endregion
  }
}
