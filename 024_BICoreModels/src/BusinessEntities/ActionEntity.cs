/*
 * Describes what a job does when it runs: the views and Excel add-ins to produce, an optional
 * report consolidation, the users and groups involved, the conditions checked, and per-process
 * translations.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ActionEntity
    {
        /// <summary>
        /// The only member created up front, so callers can add entries at once; every list below
        /// starts as null and must be checked or assigned before use.
        /// </summary>
        public Dictionary<string, List<MultilangResourceEntity>> ProcessTranslations { get; set; }
            = new Dictionary<string, List<MultilangResourceEntity>>();
        public string CentralPoint { get; set; }
        public ActionType ActionType { get; set; }
        public string ArchivePath { get; set; }
        public string ExternalLocationID { get; set; }
        public ReportConsolidation ReportConsolidation { get; set; }
        public List<ActionViewEntity> Views { get; set; }
        public List<ActionAddinExcelEntity> Addins { get; set; }
        public List<UserGroupEntity> UserGroups { get; set; }
        public List<JobConditionEntity> Conditions { get; set; }
    }
}
