/*
 * Declares one method producing SQL statements from a script-creation entity, with an update flag.
 */
using BICoreModels;
using BICoreModels.Interfaces;

namespace Dratalia.Interfaces
{
    public interface IScriptManager
    {
        IScriptsDatabaseResultInterpreted GetSqlStatements(IScriptsDatabaseCreation entity, bool isUpdate);
    }
}
