/*
 * Search direction: find the previous or the next match.
 */
namespace BICoreModels
{
    public enum SearchStrategy
    {
        FindPrevious,
        FindNext
    }
}
