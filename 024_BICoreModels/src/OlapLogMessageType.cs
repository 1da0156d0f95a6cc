/*
 * Severity of an OLAP log message: information, warning or error.
 */
namespace BICoreModels
{
    public enum OlapLogMessageType
    {
        Information,
        Warning,
        Error
    }
}
