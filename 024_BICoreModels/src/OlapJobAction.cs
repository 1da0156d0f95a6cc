/*
 * What an OLAP job does: a full load or a refresh.
 */
namespace BICoreModels
{
    public enum OlapJobAction
    {
        LoadAll,
        Refresh
    }
}
