/*
 * Outcome of an OLAP job, with a separate cube database error state.
 */
namespace BICoreModels
{
    public enum OlapJobStatus
    {
        NeverRan,
        Running,
        DoneSuccessfully,
        DoneWithErrors,
        CubeDatabaseError,
        Aborted
    }
}
