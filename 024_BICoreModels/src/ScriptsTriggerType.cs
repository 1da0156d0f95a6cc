/*
 * Whether a script runs before or after a table is created.
 */
namespace BICoreModels
{
    public enum ScriptsTriggerType
    {
        AfterCreateTable,
        BeforeCreateTable
    }
}
