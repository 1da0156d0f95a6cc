/*
 * Run outcome or state, from success and failure to pending or aborted.
 */
namespace BICoreModels
{
    public enum RunResultType
    {
        Success,
        Failed,
        Running,
        Pending,
        NeverRan,
        Aborted
    }
}
