/*
 * Single-member enum holding the SYSTEM keyword.
 */
namespace BICoreModels
{
    public enum SYSTEM
    {
        SYSTEM
    }
}
