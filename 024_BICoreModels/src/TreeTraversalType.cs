/*
 * Tree walk order: depth-first or breadth-first.
 */
namespace BICoreModels
{
    public enum TreeTraversalType
    {
        DepthFirst,
        BreadthFirst
    }
}
