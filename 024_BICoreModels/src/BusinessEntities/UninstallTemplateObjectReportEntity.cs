/*
 * Reports the outcome of uninstalling one installed template object: its identity and import
 * details, whether it was deleted, any error, and the rollback result of each script.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class UninstallTemplateObjectReportEntity
    {
        public string ID { get; set; }
        public string Description { get; set; }
        public InstallationObjectType Type { get; set; }
        public bool IsActive { get; set; }
        public string LastImportedFileName { get; set; }
        public string LastModificationDate { get; set; }
        public InstallationObjectImportType ImportType { get; set; }
        public int LastImportedFileSize { get; set; }
        public bool IsDeleted { get; set; }
        public string ErrorMessage { get; set; } = string.Empty;
        public List<UninstallTemplateScriptReportEntity> ScriptsRollBack { get; set; } = new List<UninstallTemplateScriptReportEntity>();

        public UninstallTemplateObjectReportEntity() { }

        /// <summary>
        /// Copies identity and import details from the InstallationObjectEntity; IsDeleted starts
        /// false, ErrorMessage empty and ScriptsRollBack as an empty list, left to be filled in.
        /// </summary>
        public UninstallTemplateObjectReportEntity(InstallationObjectEntity e)
        {
            ID = e.ID;
            Description = e.Description;
            ImportType = e.ImportType;
            IsActive = e.IsActive;
            LastImportedFileName = e.LastImportedFileName;
            LastImportedFileSize = e.LastImportedFileSize;
            LastModificationDate = e.LastModificationDate;
            Type = e.Type;
        }
    }
}
