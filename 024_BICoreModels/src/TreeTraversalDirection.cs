/*
 * Whether a tree is walked from the top down or bottom up.
 */
namespace BICoreModels
{
    public enum TreeTraversalDirection
    {
        TopDown,
        BottomUp
    }
}
