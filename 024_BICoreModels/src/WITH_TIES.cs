/*
 * Single-member enum holding the WITH TIES keyword.
 */
namespace BICoreModels
{
    public enum WITH_TIES
    {
        WITH_TIES
    }
}
