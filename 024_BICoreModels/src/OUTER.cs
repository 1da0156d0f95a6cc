/*
 * Single-member enum holding the OUTER keyword.
 */
namespace BICoreModels
{
    public enum OUTER
    {
        OUTER
    }
}
