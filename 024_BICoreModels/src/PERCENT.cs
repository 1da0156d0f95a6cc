/*
 * Single-member enum holding the PERCENT keyword.
 */
namespace BICoreModels
{
    public enum PERCENT
    {
        PERCENT
    }
}
