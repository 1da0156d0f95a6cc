/*
 * Pairs a data source ID and an environment ID with their scripts. ScriptEntities starts null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class DataSourceScriptsEntity
    {
        public string DataSourceID { get; set; }
        public string EnvironmentID { get; set; }
        public List<SQLScriptEntity> ScriptEntities { get; set; }
    }

}
