/*
 * Job run states: never executed (zero), running, finished with or without errors, aborted, or
 * four reasons for being skipped.
 */
namespace Shared.Objects
{
    public enum JobStatus
    {
        NeverExecuted = 0,
        Running = 1,
        DoneSuccessfully = 2,
        DoneWithErrors = 3,
        Aborted = 4,
        SkippedBecauseRunning = 5,
        SkippedBecauseInactive = 6,
        SkippedBecauseNotValidated = 7,
        SkippedBecauseAlreadyValidated = 8
    }
}
