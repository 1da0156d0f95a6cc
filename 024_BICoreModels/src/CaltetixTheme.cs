/*
 * Lists the visual themes a control can use, including a transparent one.
 */
namespace BICoreModels
{
    public enum CaltetixTheme
    {
        EXPRESSIONDARK,
        METRO,
        OFFICEBLACK,
        OFFICEBLUE,
        OFFICESILVER,
        SUMMER,
        TRANSPARENT,
        VISTA,
        WINDOWS7
    }
}
