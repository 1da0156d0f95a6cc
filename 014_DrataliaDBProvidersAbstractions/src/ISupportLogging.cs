/*
 * Logging settings: file, maximum size as text, and integer verbosity.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public interface ISupportLogging
    {
        string LogFile { get; set; }

        string MaxLogFileSize { get; set; }

        int Verbosity { get; set; }
    }
}
