/*
 * Groups a list of SQL scripts with their script parameters. Both lists start empty, not null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class CaltetixGlobalScriptsEntity
    {
        public List<SQLScriptEntity> Scripts { get; set; } = new List<SQLScriptEntity>();
        public List<ScriptParamEntity> ScriptParams { get; set; } = new List<ScriptParamEntity>();
    }
}
