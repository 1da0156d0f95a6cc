/*
 * Lifecycle of loading the next block, from Started through Ready to Ended.
 */
namespace BICoreModels
{
    public enum NextBlockState
    {
        Started,
        Loading,
        Updating,
        Ready,
        Ended
    }
}
