using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class DataSourcesScriptsExecutionResultEntity
    {
        /// <summary>
        /// Gets or sets the datasource iD.
        /// </summary>
        /// <value>The datasource iD.</value>
        public string DatasourceID { get; set; }

        /// <summary>
        /// Gets or sets the environment ID.
        /// </summary>
        /// <value>The environment iD.</value>
        public string EnvironmentID { get; set; }

        /// <summary>
        /// Both result lists default to null, so callers must check them before iterating.
        /// </summary>
        public List<ScriptExecResultEntity> ResultList { get; set; } = null;

        public List<InstallationTemplateScriptEntity> ScriptResultList { get; set; } = null;

    }
}
