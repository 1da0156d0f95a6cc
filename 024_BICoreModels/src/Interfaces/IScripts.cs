/*
 * Holds a script with its revert script, the server type it targets, and the data source id it
 * belongs to.
 */
namespace BICoreModels.Interfaces
{
    public interface IScripts
    {
        string ScriptContent { get; set; }

        DataSourceType ServerType { get; set; }

        string ID { get; set; }

        string Description { get; set; }

        string RevertScriptContent { get; set; }

        bool IsSpecialScriptForTemplate { get; set; }

        string DataSourceId { get; set; }
    }
}
