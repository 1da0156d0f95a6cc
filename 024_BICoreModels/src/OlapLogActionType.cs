/*
 * Action logged for OLAP work; Build is first, so it is the default, not None.
 */
namespace BICoreModels
{
    public enum OlapLogActionType
    {
        Build,
        Load,
        Refresh,
        None
    }
}
