/*
 * Defines the enum ALL, whose one member, NONE, is also its default value of zero.
 */
namespace BICoreModels
{
    public enum ALL
    {
        NONE
    }
}
