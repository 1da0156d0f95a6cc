/*
 * Run state of a slice environment, including not running.
 */
namespace BICoreModels
{
    public enum SliceEnvironmentStatus
    {
        Running,
        DoneSuccessfully,
        DoneWithErrors,
        Aborted,
        NotRunning
    }
}
