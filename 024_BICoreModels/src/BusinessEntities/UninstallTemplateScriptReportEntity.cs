/*
 * Extends an installation script entry with the result of rolling it back.
 */
namespace BICoreModels.BusinessEntities
{
    public class UninstallTemplateScriptReportEntity : InstallationTemplateScriptEntity
    {
        public bool rollBackIsSuccess { get; set; }
        public string rollBackErrorMessage { get; set; } = string.Empty;

        public UninstallTemplateScriptReportEntity() { }
        /// <summary>
        /// Copies the script's fields from e so its rollback outcome can be recorded beside them;
        /// rollBackIsSuccess starts false and rollBackErrorMessage empty until assigned.
        /// </summary>
        public UninstallTemplateScriptReportEntity(InstallationTemplateScriptEntity e)
        {
            this.DataSourceID = e.DataSourceID;
            this.EnvironmentID = e.EnvironmentID;
            this.ErrorMessage = e.ErrorMessage;
            this.ID = e.ID;
            this.IsSpecialScriptForTemplate = e.IsSpecialScriptForTemplate;
            this.IsToExecute = e.IsToExecute;
            this.RevertScriptContent = e.RevertScriptContent;
            this.ScriptContent = e.ScriptContent;
            this.ScriptDescription = e.ScriptDescription;
            this.ServerType = e.ServerType;
            this.Success = e.Success;
        }
    }
}
