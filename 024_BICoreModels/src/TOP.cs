/*
 * Single-member enum holding the TOP keyword.
 */
namespace BICoreModels
{
    public enum TOP
    {
        TOP
    }
}
