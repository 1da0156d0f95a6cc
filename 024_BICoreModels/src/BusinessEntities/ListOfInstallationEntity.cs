/*
 * Tracks one installation script for a data source and environment: its forward and revert SQL,
 * whether each ran successfully, and any error text.
 * ListOfComparisonObjectsForInstallationTemplate gathers comparison results for folders,
 * processes, general objects and cubes in separate lists, all starting empty.
 */
using System.Collections.Generic;
using Newtonsoft;

namespace BICoreModels.BusinessEntities
{
    public class InstallationTemplateScriptEntity
    {
        public string ID { get; set; }
        public DataSourceType ServerType { get; set; }
        public string ScriptDescription { get; set; }
        public string ScriptContent { get; set; }
        public string RevertScriptContent { get; set; }
        public string DataSourceID { get; set; }
        public string EnvironmentID { get; set; }
        public bool IsSpecialScriptForTemplate { get; set; }
        public bool IsRevertExecuted { get; set; } 
        public bool Success { get; set; }        
        public string ErrorMessage { get; set; }
        public bool IsToExecute { get; set; }

        /// <summary>
        /// Replaces the content and the forward result but leaves the revert status untouched.
        /// </summary>
        public void Update(string scriptContent, string revertScriptContent, bool success, string errorMessage)
        {
            ScriptContent = scriptContent;
            RevertScriptContent = revertScriptContent;
            Success = success;
            ErrorMessage = errorMessage;
        }

        /// <summary>
        /// Copies content and both forward and revert results from obj, keeping this object's ID,
        /// DataSourceID, EnvironmentID, description, ServerType, IsToExecute and
        /// IsSpecialScriptForTemplate.
        /// </summary>
        public void Update(InstallationTemplateScriptEntity obj)
        {
            ScriptContent = obj.ScriptContent;
            RevertScriptContent = obj.RevertScriptContent;
            Success = obj.Success;
            ErrorMessage= obj.ErrorMessage;
            RevertErrorMessage = obj.RevertErrorMessage;
            IsRevertExecuted = obj.IsRevertExecuted;
            IsSuccessRevert = obj.IsSuccessRevert;
        }

        /// <summary>
        /// Defaults to true for an object built with the parameterless constructor, while the
        /// SQLScriptEntity constructor sets it to false.
        /// </summary>
        public bool IsSuccessRevert { get; set; } = true;
        public string RevertErrorMessage { get; set; } = string.Empty;

        public InstallationTemplateScriptEntity()
        {
        }

        /// <summary>
        /// Builds the record for one script run. ID, content, description and server type come from
        /// script, the outcome comes from isSuccess and errorMessage, and the revert state starts
        /// as not executed with no error. IsToExecute stays false.
        /// </summary>
        public InstallationTemplateScriptEntity(string dataSourceID, string environmentID, SQLScriptEntity script, bool isSuccess, string errorMessage)
        {
            DataSourceID = dataSourceID;
            EnvironmentID = environmentID;
            ID = script.ID;
            IsSpecialScriptForTemplate = script.IsSpecialScriptForTemplate;
            RevertScriptContent = script.RevertScriptContent;
            ScriptContent = script.ScriptContent;
            ScriptDescription = script.Description;
            ServerType = script.ServerType;
            Success = isSuccess;
            ErrorMessage = errorMessage;
            IsSuccessRevert = false;
            RevertErrorMessage = string.Empty;
            IsRevertExecuted = false;
        }
    }

    public class ListOfComparisonObjectsForInstallationTemplate
    {
        public List<FolderComparisonForInstallationTemplate> Folders { get; set; } = new List<FolderComparisonForInstallationTemplate>();
        public List<ProcessAndViewsComparisonForInstallationTemplate> Processes { get; set; } = new List<ProcessAndViewsComparisonForInstallationTemplate>();
        public List<ComparisonForInstallationTemplate> Objects { get; set; } = new List<ComparisonForInstallationTemplate>();
        /// <summary>
        /// Cubes are kept apart from Objects even though CubeComparisonForInstallationTemplate
        /// derives from ComparisonForInstallationTemplate.
        /// </summary>
        public List<CubeComparisonForInstallationTemplate> Cubes { get; set; } = new List<CubeComparisonForInstallationTemplate>();

        public ListOfComparisonObjectsForInstallationTemplate()
        {
        }
    }
}
