using System;

namespace Dratalia.Globals.Exceptions {
  /// <summary>
  ///   This exception class is used to generate an exception to indicate a
  ///   HTTP conflict
  /// </summary>
  public abstract class BaseConflictException : Exception {
    #region Constructors
    /// <summary>
    ///   The constructor.  Calls the constructor of the parent class
    /// </summary>
    protected BaseConflictException() {}

    /// <summary>
    ///   The constructor.  Calls the constructor of the parent class
    /// </summary>
    /// <param name="message">
    ///   The message to report when this exception is first caught.
    /// </param>
    protected BaseConflictException( string message ) : base( message ) {}

    /// <summary>
    ///   The constructor.  Calls the constructor of the parent class
    /// </summary>
    /// <param name="message">
    ///   The message to report when this exception is first caught.
    /// </param>
    /// <param name="innerException">
    ///   The original exception that was caught.
    /// </param>
    protected BaseConflictException( string message, Exception innerException )
      : base( message, innerException ) {}
    #endregion
  }
}
