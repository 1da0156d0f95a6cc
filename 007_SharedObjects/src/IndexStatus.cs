/*
 * Two index states: never executed (the zero default) or done successfully.
 */
namespace Shared.Objects
{
    public enum IndexStatus
    {
        NeverExecuted = 0,
        DoneSuccessfully = 1,
    }
}
