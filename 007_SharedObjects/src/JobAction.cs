/*
 * Actions a job can carry, with None as the zero default.
 */
namespace Shared.Objects
{
    public enum JobAction
    {
        None = 0,
        Validate = 2,
        LoadAll = 3,
        Refresh = 4,
        CleanDeletes = 5
    }
}
