/*
 * Models the objects in an installation template. InstallationObjectEntity stores an object's ID,
 * type, active flag, last imported file details and attached scripts.
 * InstallationObjectParentLogicEntity links an object ID to a parent ID.
 * InstallationObjectVersionEntity records a version with its import type, file name and date.
 * Callers can use ContainsScript to avoid attaching a script twice; it matches on data source,
 * environment and script ID.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public class InstallationObjectEntity : ICloneable
    {
        public string ID { get; set; }
        public string Description { get; set; }
        public InstallationObjectType Type { get; set; }
        public bool IsActive { get; set; }
        public string LastImportedFileName { get; set; }
        public string LastModificationDate { get; set; }
        public InstallationObjectImportType ImportType { get; set; }
        public int LastImportedFileSize { get; set; }
        /// <summary>
        /// Starts as an empty list rather than null.
        /// </summary>
        public List<InstallationTemplateScriptEntity> Scripts { get; set; } = new List<InstallationTemplateScriptEntity>();

        public InstallationObjectEntity()
        {
        }

        public InstallationObjectEntity(string iD, InstallationObjectType type, InstallationObjectImportType importType)
        {
            ID = iD;
            Type = type;
            ImportType = importType;
        }

        public InstallationObjectEntity(string id, string description, InstallationObjectType type, bool isActive, string lastImportedFileName, string lastModificationDate, InstallationObjectImportType importType, int lastImportedFileSize)
        {
            ID = id;
            Description = description;
            Type = type;
            IsActive = isActive;
            LastImportedFileName = lastImportedFileName;
            LastModificationDate = lastModificationDate;
            ImportType = importType;
            LastImportedFileSize = lastImportedFileSize;
        }

        /// <summary>
        /// Overwrites every stored property except ID and Scripts, so the object keeps its identity
        /// and its attached scripts.
        /// </summary>
        public void Update(string description, InstallationObjectType type, bool isActive, string lastImportedFileName, string lastModificationDate, InstallationObjectImportType importType, int lastImportedFileSize)
        {
            Description = description;
            Type = type;
            IsActive = isActive;
            LastImportedFileName = lastImportedFileName;
            LastModificationDate = lastModificationDate;
            ImportType = importType;
            LastImportedFileSize = lastImportedFileSize;
        }

        /// <summary>
        /// Matches a SQL script by its DataSourceId and ID, together with the envID passed in;
        /// every comparison is exact, case-sensitive string equality.
        /// </summary>
        public bool ContainsScript(SQLScriptEntity script, string envID)
        {
            return Scripts.Any(s => s.DataSourceID == script.DataSourceId && s.EnvironmentID == envID && s.ID == script.ID);
        }

        /// <summary>
        /// Performs the same match for a template script, but takes the environment from the script
        /// itself.
        /// </summary>
        public bool ContainsScript(InstallationTemplateScriptEntity script)
        {
            return Scripts.Any(s => s.DataSourceID == script.DataSourceID && s.EnvironmentID == script.EnvironmentID && s.ID == script.ID);
        }

        /// <summary>
        /// Makes a shallow copy, so the clone and the original share one Scripts list, and a script
        /// added through either shows in both.
        /// </summary>
        public object Clone()
        {
            return this.MemberwiseClone();
        }
    }

    public class InstallationObjectParentLogicEntity
    {
        public string ObjectID { get; set; }
        public string ParentID { get; set; }

        public InstallationObjectParentLogicEntity()
        {
        }

        public InstallationObjectParentLogicEntity(string objectID, string parentID)
        {
            ObjectID = objectID;
            ParentID = parentID;
        }
    }

    public class InstallationObjectVersionEntity
    {
        /// <summary>
        /// VersionID starts as an empty string, while the other strings start as null.
        /// </summary>
        public string VersionID { get; set; } = string.Empty;
        public InstallationObjectImportType ImportType { get; set; }
        public string LastModificationDate { get; set; }
        public string LastImportedFileName { get; set; }
        public string ObjectID { get; set; }
        public string Description { get; set; }
    }

}
