/*
 * Carries an error's message, source and stack trace as settable strings.
 */
namespace BICoreModels.Interfaces
{
    public interface IError
    {
        string Message { get; set; }

        string Source { get; set; }

        string StackTrace { get; set; }
    }
}
