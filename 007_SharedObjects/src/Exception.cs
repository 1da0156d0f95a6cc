/*
 * Declares the program's custom exception types, each a direct subclass of System.Exception that
 * adds no fields or behaviour of its own and only passes its arguments on to the base class. Every
 * type offers the same four constructors: no arguments, a message, a message plus an inner
 * exception that keeps the original cause, and a protected one that rebuilds the exception from
 * SerializationInfo. Most parameterless constructors leave the base default message in place; four
 * of them supply fixed text instead. Because the types differ only by name, a catch clause tells
 * these failures apart by type, not by message.
 */
using System;
using System.Runtime.Serialization;

using Microsoft.Extensions.Logging;

using Newtonsoft.Json;

using System.Diagnostics.CodeAnalysis;

namespace Shared.Objects
{
    /// <summary>
    /// GetNextRunDateFailedException
    /// </summary>
    /// <seealso cref="System.Exception" />
    public class GetNextRunDateFailedException: Exception
    {
        /// <summary>
        /// Chains to the parameterless base constructor, so Message falls back to the runtime's
        /// generic text naming the exception type.
        /// </summary>
        public GetNextRunDateFailedException(): base()
        {
        }

        /// <summary>
        /// The message goes to the base unchanged; passing null also makes Message return the
        /// generic default text rather than null.
        /// </summary>
        public GetNextRunDateFailedException(string message): base(message)
        {
        }

        /// <summary>
        /// Wrapping instead of replacing the cause keeps the original exception, with its own type
        /// and stack trace, reachable through InnerException.
        /// </summary>
        public GetNextRunDateFailedException(string message, Exception innerException):
        base(message, innerException)
        {
        }

        /// <summary>
        /// The runtime's serialization formatter calls this to rebuild the exception from stored
        /// data; it is protected so a derived class can chain to it.
        /// </summary>
        protected GetNextRunDateFailedException(SerializationInfo info, StreamingContext context):
        base(info, context)
        {
        }
    }

    /// <summary>
    /// ReservedWordException
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class ReservedWordException: Exception
    {
        /// <summary>
        /// Together with the Serializable attribute above and the protected constructor at the end,
        /// this class can be written out and read back with its message and inner exception.
        /// </summary>
        public ReservedWordException(): base()
        { }

        /// <summary>
        /// The caller supplies the whole text; nothing is prefixed or appended here.
        /// </summary>
        public ReservedWordException(string message): base(message) { }

        /// <summary>
        /// A null innerException is accepted and simply leaves InnerException null.
        /// </summary>
        public ReservedWordException(string message, Exception innerException): base(message, innerException) { }

        /// <summary>
        /// Restores Message, InnerException and stack data from info; there is nothing else to read
        /// because the class declares no fields.
        /// </summary>
        protected ReservedWordException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// BasicLoginNotAllowedException
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class BasicLoginNotAllowedException: Exception
    {
        /// <summary>
        /// Same four-constructor layout as the classes above; this form keeps the runtime default
        /// message.
        /// </summary>
        public BasicLoginNotAllowedException(): base() { }

        public BasicLoginNotAllowedException(string message): base(message) { }

        public BasicLoginNotAllowedException(string message, Exception innerException): base(message, innerException) { }

        /// <summary>
        /// If fields are ever added to this class, they also need reading here and writing in a
        /// GetObjectData override, or their values are lost on a serialization round trip.
        /// </summary>
        protected BasicLoginNotAllowedException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// NoDatabaseRowUpdatedException
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class NoDatabaseRowUpdatedException: Exception
    {
        /// <summary>
        /// Carries no explanatory text; use the string overload when the message should say which
        /// operation failed.
        /// </summary>
        public NoDatabaseRowUpdatedException(): base() { }

        public NoDatabaseRowUpdatedException(string message): base(message) { }

        /// <summary>
        /// Both arguments go to Exception as they are, with no checks or formatting.
        /// </summary>
        public NoDatabaseRowUpdatedException(string message, Exception innerException):
        base(message, innerException) { }

        protected NoDatabaseRowUpdatedException(SerializationInfo info, StreamingContext context):
        base(info, context) { }
    }
    /// <summary>
    /// InvalidExtractionException
    /// </summary>
    /// <seealso cref="System.Exception" />
    public class InvalidExtractionException: Exception
    {
        /// <summary>
        /// Behaves like the parameterless GetNextRunDateFailedException constructor: Message stays
        /// at the generic default.
        /// </summary>
        public InvalidExtractionException(): base()
        {
        }

        public InvalidExtractionException(string message): base(message)
        {
        }

        public InvalidExtractionException(string message, Exception innerException):
            base(message, innerException)
        {
        }

        /// <summary>
        /// Chains to the base deserialization constructor in the same way as the other protected
        /// constructors here.
        /// </summary>
        protected InvalidExtractionException(SerializationInfo info, StreamingContext context):
            base(info, context)
        {
        }
    }

    /// <summary>
    /// </summary>
    /// <seealso cref="Exception" />

    [Serializable]
    public class UsedConnectionException: Exception
    {
        /// <summary>
        /// Only the type distinguishes this exception from the others; the constructors mirror the
        /// shared pattern exactly.
        /// </summary>
        public UsedConnectionException(): base() { }

        public UsedConnectionException(string message): base(message) { }

        public UsedConnectionException(string message, Exception innerException): base(message, innerException) { }

        protected UsedConnectionException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// </summary>
    /// <seealso cref="Exception" />

    [Serializable]
    public class ActiveUserNotFoundException: Exception
    {
        /// <summary>
        /// No base call is written, but C# inserts an implicit call to the parameterless base
        /// constructor, so this behaves the same as the explicit base() forms above.
        /// </summary>
        public ActiveUserNotFoundException() { }

        public ActiveUserNotFoundException(string message): base(message) { }

        public ActiveUserNotFoundException(string message, Exception innerException): base(message, innerException) { }

        /// <summary>
        /// Restores only what Exception itself stored, since this class adds no state.
        /// </summary>
        protected ActiveUserNotFoundException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// </summary>
    /// <seealso cref="Exception" />

    [Serializable]
    public class ResetPasswordException: Exception
    {
        /// <summary>
        /// Uses the same implicit base call as ActiveUserNotFoundException, leaving the default
        /// message.
        /// </summary>
        public ResetPasswordException() { }

        public ResetPasswordException(string message): base(message) { }

        public ResetPasswordException(string message, Exception innerException): base(message, innerException) { }

        protected ResetPasswordException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// SessionLostException.
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class SessionLostException: Exception
    {
        /// <summary>
        /// Parameterless form with an implicit base call; give a message when the caller needs more
        /// context.
        /// </summary>
        public SessionLostException() { }

        public SessionLostException(string message): base(message) { }

        public SessionLostException(string message, Exception innerException): base(message, innerException) { }

        protected SessionLostException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// </summary>
    /// <seealso cref="Exception" />
    [Serializable]
    [SuppressMessage("Sonar Code Smell", "S3925:Types that derive from NetworkInformationException should implement a special constructor overload that uses serialization", Justification = "One can get baffled with out of blue serialization errors and dismiss this exception. It's better taken of this way")]
    public class InvalidDataSourceTypeException: Exception
    {
        /// <summary>
        /// Unlike most parameterless constructors in this file, this one sets a fixed message, so a
        /// bare throw still reports readable text.
        /// </summary>
        public InvalidDataSourceTypeException(): base("Invalid data source type.") { }

        /// <summary>
        /// A message given here replaces the fixed default text entirely; the two are never
        /// combined.
        /// </summary>
        public InvalidDataSourceTypeException(string message): base(message) { }

        public InvalidDataSourceTypeException(string message, Exception innerException):
            base(message, innerException)
        {
        }

        /// <summary>
        /// The SuppressMessage attribute on this class only affects static analysis output and
        /// changes nothing at run time.
        /// </summary>
        protected InvalidDataSourceTypeException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// </summary>
    /// <seealso cref="Exception" />

    [Serializable]
    public class DeletionNotAllowedException: Exception
    {
        /// <summary>
        /// Implicit base call; Message keeps the runtime default.
        /// </summary>
        public DeletionNotAllowedException() { }

        public DeletionNotAllowedException(string message): base(message) { }


        /// <summary>
        /// Keeps the original exception as InnerException so logs can show both failures.
        /// </summary>
        public DeletionNotAllowedException(string message, Exception innerException):
            base(message, innerException) { }

        protected DeletionNotAllowedException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// </summary>
    /// <seealso cref="Exception" />

    [Serializable]
    public class RenameNotAllowedException: Exception
    {
        /// <summary>
        /// Same layout as DeletionNotAllowedException; only the type differs.
        /// </summary>
        public RenameNotAllowedException() { }

        public RenameNotAllowedException(string message): base(message) { }

        public RenameNotAllowedException(string message, Exception innerException): base(message, innerException) { }

        protected RenameNotAllowedException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// DomainAlreadyExistException.
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class DomainAlreadyExistException: Exception
    {
        /// <summary>
        /// Parameterless form without a fixed message, unlike InvalidDataSourceTypeException.
        /// </summary>
        public DomainAlreadyExistException() { }

        public DomainAlreadyExistException(string message): base(message) { }

        public DomainAlreadyExistException(string message, Exception innerException): base(message, innerException) { }

        protected DomainAlreadyExistException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// FolderNotRemovableException.
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class FolderNotRemovableException: Exception
    {
        /// <summary>
        /// Implicit base call keeps the generic default message.
        /// </summary>
        public FolderNotRemovableException() { }

        public FolderNotRemovableException(string message): base(message) { }

        public FolderNotRemovableException(string message, Exception innerException):
            base(message, innerException) { }

        protected FolderNotRemovableException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// NullDatabaseRecordException
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class NullDatabaseRecordException: Exception
    {
        /// <summary>
        /// The four constructors match the other types here; only the class name carries meaning
        /// for catch clauses.
        /// </summary>
        public NullDatabaseRecordException() { }

        public NullDatabaseRecordException(string message): base(message) { }


        public NullDatabaseRecordException(string message, Exception innerException):
            base(message, innerException) { }

        protected NullDatabaseRecordException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class DataConversionException: Exception
    {
        /// <summary>
        /// Default message from the runtime; the string overload sets caller text instead.
        /// </summary>
        public DataConversionException() { }

        public DataConversionException(string message): base(message) { }

        public DataConversionException(string message, Exception innerException): base(message, innerException) { }

        protected DataConversionException(SerializationInfo info, StreamingContext context): base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class SqlScriptExecutionException: Exception
    {
        /// <summary>
        /// Parameterless form relying on the implicit base call.
        /// </summary>
        public SqlScriptExecutionException() { }

        public SqlScriptExecutionException(string message): base(message) { }

        /// <summary>
        /// The cause is passed through as InnerException without being inspected or changed.
        /// </summary>
        public SqlScriptExecutionException(string message, Exception innerException):
            base(message, innerException) { }

        protected SqlScriptExecutionException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// NotImpersonatedException.
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    [SuppressMessage("Sonar Code Smell", "S3925:Types that derive from NetworkInformationException should implement a special constructor overload that uses serialization", Justification = "One can get baffled with out of blue serialization errors and dismiss this exception. It's better taken of this way")]
    public class NotImpersonatedException: Exception
    {
        /// <summary>
        /// Fixed default text, as in InvalidDataSourceTypeException; code that shows Message gets
        /// this wording whenever no argument is given.
        /// </summary>
        public NotImpersonatedException(): base("Current session is not an impersonated session.") { }

        public NotImpersonatedException(string message): base(message) { }

        /// <summary>
        /// The inner-exception parameter here is named inner, not innerException, so callers using
        /// named arguments must use this name.
        /// </summary>
        public NotImpersonatedException(string message, Exception inner): base(message, inner) { }

        protected NotImpersonatedException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    [SuppressMessage("Sonar Code Smell", "S3925:Types that derive from NetworkInformationException should implement a special constructor overload that uses serialization", Justification = "One can get baffled with out of blue serialization errors and dismiss this exception. It's better taken of this way")]
    public class StaleImpersonationCookieException: Exception
    {
        /// <summary>
        /// Editing this fixed text changes what every parameterless throw of this type reports.
        /// </summary>
        public StaleImpersonationCookieException(): base("No admin user ID found in impersonation cookie.") { }

        public StaleImpersonationCookieException(string message): base(message) { }

        /// <summary>
        /// Also names its inner-exception parameter inner, which matters only to callers using
        /// named arguments.
        /// </summary>
        public StaleImpersonationCookieException(string message, Exception inner): base(message, inner) { }

        protected StaleImpersonationCookieException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class InvalidConnectionPropertyException: Exception
    {
        /// <summary>
        /// Explicit base() call; the effect matches the implicit form used by many classes here.
        /// </summary>
        public InvalidConnectionPropertyException(): base() { }

        public InvalidConnectionPropertyException(string message): base(message) { }

        public InvalidConnectionPropertyException(string message, Exception innerException):
            base(message, innerException) { }

        protected InvalidConnectionPropertyException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class InsufficientUserPermissionsException: Exception
    {
        /// <summary>
        /// Chains with this(...) to the message constructor below rather than to base, so the
        /// default text goes through that constructor, and anything later added there also applies
        /// to parameterless throws.
        /// </summary>
        public InsufficientUserPermissionsException() :
            this("The user doesn't have the permission to perform this action.") { }

        /// <summary>
        /// Reached both directly and through the parameterless constructor above.
        /// </summary>
        public InsufficientUserPermissionsException(string message) : base(message) { }


        public InsufficientUserPermissionsException(string message, Exception inner) : base(message, inner) { }

        protected InsufficientUserPermissionsException(SerializationInfo info, StreamingContext context) :
            base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class UnloadedDataSourcesException: Exception
    {
        public UnloadedDataSourcesException() { }

        public UnloadedDataSourcesException(string message): base(message) { }

        public UnloadedDataSourcesException(string message, Exception innerException):
            base(message, innerException) { }

        protected UnloadedDataSourcesException(SerializationInfo info, StreamingContext context):
            base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class InvalidTableException: Exception
    {
        /// <summary>
        /// Implicit base call leaves the generic default message.
        /// </summary>
        public InvalidTableException() { }

        public InvalidTableException(string message) : base(message) { }

        /// <summary>
        /// Stores the cause as InnerException; a null inner is allowed.
        /// </summary>
        public InvalidTableException(string message, Exception inner) : base(message, inner) { }

        protected InvalidTableException(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    [Serializable]
    public class InvalidTableParameterException: Exception
    {
        /// <summary>
        /// Same pattern as InvalidTableException, kept as a separate type so callers can catch
        /// parameter problems on their own.
        /// </summary>
        public InvalidTableParameterException() { }

        public InvalidTableParameterException(string message) : base(message) { }

        public InvalidTableParameterException(string message, Exception inner) : base(message, inner) { }

        protected InvalidTableParameterException(SerializationInfo info, StreamingContext context) :
            base(info, context) { }
    }
    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    public class BrandNotAvailableException : Exception
    {
        /// <summary>
        /// No Serializable attribute on this class, though the protected constructor at its end
        /// still follows the shared pattern.
        /// </summary>
        public BrandNotAvailableException()
        { }

        public BrandNotAvailableException(string message)
            : base(message) { }


        /// <summary>
        /// Keeps the underlying failure attached as InnerException.
        /// </summary>
        public BrandNotAvailableException(string message, Exception innerException)
            : base(message, innerException) { }

        protected BrandNotAvailableException(SerializationInfo info, StreamingContext context)
        : base(info, context) { }
    }

    /// <summary>
    /// 
    /// </summary>
    /// <seealso cref="System.Exception" />
    public class BatchProcessingException : Exception
    {
        /// <summary>
        /// Like BrandNotAvailableException, this class has no Serializable attribute; the
        /// parameterless form keeps the default message.
        /// </summary>
        public BatchProcessingException()
        { }

        public BatchProcessingException(string message)
            : base(message) { }


        /// <summary>
        /// Use this form to wrap the failure that stopped processing, so its stack trace is kept.
        /// </summary>
        public BatchProcessingException(string message, Exception innerException)
            : base(message, innerException) { }

        /// <summary>
        /// Chains to the base deserialization constructor, the last of the four shared constructor
        /// forms.
        /// </summary>
        protected BatchProcessingException(SerializationInfo info, StreamingContext context)
        : base(info, context) { }
    }


}
