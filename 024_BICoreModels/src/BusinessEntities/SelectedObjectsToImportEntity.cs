/*
 * Describes what an import of an installation file covers: root folder IDs for general, dashboard,
 * report and workbook items, the file name, data-source header mappings keyed by string, and the
 * comparison entries chosen for each object kind.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class SelectedObjectsToImportEntity
    {
        public string RootFolderId { get; set; }
        public string RootDashBoardFolderId { get; set; }
        public string RootReportFolderId { get; set; }
        public string RootWorkbookFolderId { get; set; }
        public string FileName { get; set; }
        public Dictionary<string, DataSourceHeaderMappingEntity> MappingsDic { get; set; }
        public List<FolderComparisonForInstallationTemplate> Folders { get; set; }
        public List<ProcessAndViewsComparisonForInstallationTemplate> Processes { get; set; }
        public List<ComparisonForInstallationTemplate> DashBoards { get; set; }
        public List<ComparisonForInstallationTemplate> Reports { get; set; }
        public List<ComparisonForInstallationTemplate> Workbooks { get; set; }
        public List<ComparisonForInstallationTemplate> Cubes { get; set; }
        public List<ComparisonForInstallationTemplate> GlobalSelectionPages { get; set; }
        public List<ComparisonForInstallationTemplate> GlobalVariables { get; set; }
        public List<ComparisonForInstallationTemplate> AppLinks { get; set; }
        public List<ComparisonForInstallationTemplate> GlobalParameters { get; set; }
        public List<ComparisonForInstallationTemplate> MappingLanguageDictionaries { get; set; }
        public List<ComparisonForInstallationTemplate> GlobalScripts { get; set; }



        /// <summary>
        /// The only constructor assigns nothing, so every list and the mapping dictionary stay null
        /// until a caller sets them.
        /// </summary>
        public SelectedObjectsToImportEntity() { }
    }
}
