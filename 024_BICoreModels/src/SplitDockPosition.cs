/*
 * Dock side numbered 1 to 4; a default-initialized 0 names no side.
 */
namespace BICoreModels
{
    public enum SplitDockPosition
    {
        DockedTop = 1,
        DockedLeft = 2,
        DockedRight = 3,
        DockedBottom = 4
    }
}
