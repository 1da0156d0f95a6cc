/*
 * Holds the data for one template: an identifier, a description, a date kept as text, rollback
 * scripts as plain strings and as per-data-source entries, and error reports. Each list starts
 * empty rather than null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class CaltetixTemplateEntity
    {
        public string Id { get; set; }
        public string Description { get; set; }
        public string Date { get; set; }
        public List<string> DBRollbackScripts { get; set; } = new List<string>();
        public List<ProcessRollbackScriptEntity> ProcessRollbackScripts { get; set; } = new List<ProcessRollbackScriptEntity>();

        public List<DataSourcesScriptsExecutionResultEntity> ErrorReports { get; set; } = new List<DataSourcesScriptsExecutionResultEntity>();
    }

    /// <summary>
    /// A rollback script body tied to the data source and environment it is meant for.
    /// </summary>
    public class ProcessRollbackScriptEntity
    {
        public string ScriptContent { get; set; }

        public string DataSourceId { get; set; }

        public string EnvironmentId { get; set; }
    }
}
