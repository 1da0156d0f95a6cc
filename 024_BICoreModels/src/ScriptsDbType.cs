/*
 * Database object kind a script targets: table, view or index.
 */
namespace BICoreModels
{
    public enum ScriptsDbType
    {
        table,
        view,
        index
    }
}
