/*
 * Where a link opens: an internal tab, an external tab or a new popup.
 */
namespace BICoreModels
{
    public enum LinkToOpenType
    {
        InternalTab,
        ExternalTab,
        NewPopup
    }
}
