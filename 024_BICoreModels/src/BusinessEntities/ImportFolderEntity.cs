using System;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Folder node keyed by FolderID, with ParentID and a GUID. Children is null unless the caller
    /// sets it.
    /// </summary>
    public class CentralPointFolderEntity
    {
        public string FolderID { get; set; }
        public string ParentID { get; set; }
        public string GUID { get; set; }
        public List<CentralPointFolderEntity> Children { get; set; }
        public bool IsRoot { get; set; }

        public CentralPointFolderEntity()
        {
        }

        /// <summary>
        /// Only the root folder should pass isRoot true. The default is false.
        /// </summary>
        public CentralPointFolderEntity(string folderID, string parentID, string guid, bool isRoot = false)
        {
            FolderID = folderID;
            ParentID = parentID;
            GUID = guid;
            IsRoot = isRoot;
        }
    }

    /// <summary>
    /// One row in the import comparison. It pairs the object as it exists in the central point (the
    /// CP fields) with the same object read from the zip file (the Zip fields).
    /// </summary>
    public class ComparisonForInstallationTemplate
    {
        /// <summary>
        /// CENTRAL POINT DATA
        /// </summary>

        /// <summary>
        /// The id of Central Point Object
        /// </summary>
        public string CPID { get; set; }
        /// <summary>
        /// The description of the Central Point Object
        /// </summary>
        public string CPDescription { get; set; }
        /// <summary>
        /// Retrieve the object from the table ObjectVersion regardless of the import type
        /// </summary>
        public string CPCurrentVersion { get; set; }
        /// <summary>
        /// The version stored in the .ZIP file. When the import type is NewVersion then this version will always be the max°version. Otherwise this would be the same CPCurrentVersion
        /// </summary>
        public string CPInstallationVersion { get; set; }
        /// <summary>
        /// The GUID of the Central Point Object
        /// </summary>
        public string CPGuidID { get; set; }
        /// <summary>
        ///  FILE DATA
        /// </summary>
        /// <summary>
        /// The id of the object retrieved from the .zip file
        /// </summary>
        public string ZipID { get; set; }
        /// <summary>
        /// The description of the object retrieved from the .zip file
        /// </summary>
        public string ZipDescription { get; set; }
        /// <summary>
        /// The version of the file retrieved from the ZIP file
        /// </summary>
        public string ZipVersion { get; set; }
        /// <summary>
        /// The guid of the file retrieved from the ZIP file
        /// </summary>
        public string ZipGuidID { get; set; }
        /// <summary>
        /// These flags restrict which Operation the user may pick for this row.
        /// </summary>
        public bool ShowUpdateWarning { get; set; }
        public bool CannotAdd { get; set; }
        public bool CannotUpdate { get; set; }
        public InstallationObjectType Type { get; set; }
        /// <summary>
        /// Defaults to Skip, so a row that is never decided imports nothing.
        /// </summary>
        public InstallationTemplateOperations Operation { get; set; } = InstallationTemplateOperations.Skip;
        /// <summary>
        /// The default AddNewID applies when the comparison is built with the parameterless
        /// constructor.
        /// </summary>
        public InstallationObjectImportType ImportType { get; set; } = InstallationObjectImportType.AddNewID;

        public bool isSuccess { get; set; }

        public ComparisonForInstallationTemplate()
        {
        }

        /// <summary>
        /// Warning and restriction flags default to false. Callers set only the ones that apply.
        /// </summary>
        public ComparisonForInstallationTemplate(string cpID, string cpDescription, string cpCurrentVersion, string cpInstallationVersion, string cpGuidID, string zipID, string zipDescription, string zipVersion, string zipGuidID, InstallationObjectType type, InstallationTemplateOperations operation, InstallationObjectImportType importType, bool showUpdateWarning = false, bool cannotAdd = false, bool cannotUpdate = false)
        {
            CPID = cpID;
            CPDescription = cpDescription;
            CPCurrentVersion = cpCurrentVersion;
            CPInstallationVersion = cpInstallationVersion;
            CPGuidID = cpGuidID;
            ZipID = zipID;
            ZipDescription = zipDescription;
            ZipVersion = zipVersion;
            ZipGuidID = zipGuidID;
            Type = type;
            Operation = operation;
            ImportType = importType;
            CannotAdd = cannotAdd;
            ShowUpdateWarning = showUpdateWarning;
            CannotUpdate = cannotUpdate;
        }

        /// <summary>
        /// This overload has no showUpdateWarning or cannotAdd parameters. It always clears both
        /// and sets only cannotUpdate.
        /// </summary>
        public ComparisonForInstallationTemplate(string cpID, string cpDescription, string cpCurrentVersion, string cpInstallationVersion, string cpGuidID, string zipID, string zipDescription, string zipVersion, string zipGuidID, InstallationObjectType type, InstallationTemplateOperations operation, InstallationObjectImportType importType, bool cannotUpdate)
        {
            CPID = cpID;
            CPDescription = cpDescription;
            CPCurrentVersion = cpCurrentVersion;
            CPInstallationVersion = cpInstallationVersion;
            CPGuidID = cpGuidID;
            ZipID = zipID;
            ZipDescription = zipDescription;
            ZipVersion = zipVersion;
            ZipGuidID = zipGuidID;
            Type = type;
            Operation = operation;
            ImportType = importType;

            //it doesn't matter whatever is in the zip
            CannotAdd = false;
            ShowUpdateWarning = false;
            CannotUpdate = cannotUpdate;
        }
    }

    /// <summary>
    /// Cube comparison that also lists the processes mapped to the cube, so the user can see what
    /// the cube feeds.
    /// </summary>
    public class CubeComparisonForInstallationTemplate : ComparisonForInstallationTemplate
    {
        /// <summary>
        /// Starts empty, so a cube with no mapped processes gives an empty list rather than null.
        /// </summary>
        public List<CubeProcessForImportInstallationTemplate> CubeProcesses { get; set; } = new List<CubeProcessForImportInstallationTemplate>();

        public CubeComparisonForInstallationTemplate()
        {
        }

        /// <summary>
        /// Passes every argument straight to the base constructor. CubeProcesses is filled
        /// afterwards.
        /// </summary>
        public CubeComparisonForInstallationTemplate(string cpID, string cpDescription, string cpCurrentVersion, string cpInstallationVersion, string cpGuidID, string zipID, string zipDescription, string zipVersion, string zipGuidID, InstallationObjectType type, InstallationTemplateOperations operation, InstallationObjectImportType importType, bool showUpdateWarning = false, bool cannotAdd = false, bool cannotUpdate = false) : base(cpID, cpDescription, cpCurrentVersion, cpInstallationVersion, cpGuidID, zipID, zipDescription, zipVersion, zipGuidID, type, operation, importType, showUpdateWarning, cannotAdd, cannotUpdate)
        {
        }
    }

    /// <summary>
    /// Process id and description shown under a cube during import.
    /// </summary>
    public class CubeProcessForImportInstallationTemplate
    {
        /// <summary>
        /// The id of the Process that is mapped to the cube 
        /// </summary>
        public string ProcessID { get; set; }
        /// <summary>
        /// The description of the Process that is mapped to the cube
        /// </summary>
        public string ProcessDescription { get; set; }

        public CubeProcessForImportInstallationTemplate()
        {
        }

        public CubeProcessForImportInstallationTemplate(string id, string description)
        {
            ProcessID = id;
            ProcessDescription = description;
        }
    }

    /// <summary>
    /// When ResolveDataSourceDuringImport is true, the data source is chosen during import.
    /// Otherwise DataSourceId is used. It defaults to empty rather than null.
    /// </summary>
    public class DataSourceHeaderMappingEntity
    {
        public string DataSourceId { get; set; } = string.Empty;
        public bool ResolveDataSourceDuringImport { get; set; }

        public DataSourceHeaderMappingEntity()
        {
        }
    }

    /// <summary>
    /// Folder row in the import comparison. It pairs the CP folder with the zip folder and chooses
    /// which one to keep.
    /// </summary>
    public class FolderComparisonForInstallationTemplate
    {
        /// <summary>
        /// CENTRAL POINT DATA
        /// </summary>

        /// <summary>
        /// The id of Central Point Object
        /// </summary>
        public string CPID { get; set; }
        /// <summary>
        /// The description of the Central Point Object
        /// </summary>
        public string CPDescription { get; set; }
        /// <summary>
        /// The guid of the Central Point Object
        /// </summary>
        public string CPGuidID { get; set; }
        /// <summary>
        ///  FILE DATA
        /// </summary>
        /// <summary>
        /// The id of the object retrieved from the .zip file
        /// </summary>
        public string ZipID { get; set; }
        /// <summary>
        /// The description of the object retrieved from the .zip file
        /// </summary>
        public string ZipDescription { get; set; }
        /// <summary>
        /// The guid of the file retrieved from the ZIP file
        /// </summary>
        public string ZipGuidID { get; set; }
        public InstallationObjectType Type { get; set; }
        public InstallationObjectImportType ImportType { get; set; } = InstallationObjectImportType.AddNewID;
        /// <summary>
        /// Defaults to TakeCP, which keeps the existing central point folder unless told otherwise.
        /// </summary>
        public InstallationTemplateFolderImportOperation FolderOperation { get; set; } = InstallationTemplateFolderImportOperation.TakeCP;

        public FolderComparisonForInstallationTemplate()
        {
        }

        public FolderComparisonForInstallationTemplate(string cpID, string cpDescription, string cpGuidID, string zipID, string zipDescription, string zipGuidID, InstallationObjectType type, InstallationObjectImportType importType, InstallationTemplateFolderImportOperation operation)
        {
            CPID = cpID;
            CPDescription = cpDescription;
            CPGuidID = cpGuidID;
            ZipID = zipID;
            ZipDescription = zipDescription;
            ZipGuidID = zipGuidID;
            Type = type;
            ImportType = importType;
            FolderOperation = operation;
        }
    }
}
