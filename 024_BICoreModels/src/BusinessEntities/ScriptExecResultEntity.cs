namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// ScriptExecResultEntity
    /// </summary>
    public class ScriptExecResultEntity
    {
        /// <summary>
        ///  gets or sets the Id.
        /// </summary>
        public string Id { get; set; }



        /// <summary>
        /// Gets or sets the type of the server.
        /// </summary>
        /// <value>The type of the server.</value>
        public DataSourceType ServerType { get; set; }

        /// <summary>
        /// Gets or sets the script description.
        /// </summary>
        /// <value>The script description.</value>
        public string ScriptDescription { get; set; }

        /// <summary>
        /// Gets or sets the content of the script.
        /// </summary>
        /// <value>The content of the script.</value>
        public string ScriptContent { get; set; }

        /// <summary>
        /// Gets or sets the revert script content.
        /// </summary>
        /// <value>The revert script content.</value>
        public string RevertScriptContent { get; set; }



        /// <summary>
        /// Gets or sets a value indicating whether this <see cref="ScriptExecResultEntity" /> is success.
        /// </summary>
        /// <value><c>true</c> if success; otherwise, <c>false</c>.</value>
        public bool Success { get; set; }



        /// <summary>
        /// Gets or sets a value indicating whether this instance is executed revert
        /// </summary>
        public bool IsRevertExecuted { get; set; }


        /// <summary>
        /// Gets or sets a value indicating whether the revert of this instance succeeded
        /// </summary>
        public bool IsSuccessRevert { get; set; }

        /// <summary>
        /// Gets or sets the error MSG.
        /// </summary>
        /// <value>The error MSG.</value>
        public string ErrorMsg { get; set; }


        /// <summary>
        /// Unlike ErrorMsg, this defaults to an empty string and not null.
        /// </summary>
        public string RevertErrorMessage { get; set; } = string.Empty;

        /// <summary>
        /// Initializes a new instance of the <see cref="ScriptExecResultEntity" /> class.
        /// </summary>
        public ScriptExecResultEntity()
        {
        }

        /// <summary>
        /// Copies the run and revert outcome of an installation template script. ErrorMessage maps
        /// to ErrorMsg and ID maps to Id. scriptEntity must not be null.
        /// </summary>
        public ScriptExecResultEntity(InstallationTemplateScriptEntity scriptEntity)
        {
            IsRevertExecuted= scriptEntity.IsRevertExecuted;
            IsSuccessRevert =  scriptEntity.IsSuccessRevert;
            RevertErrorMessage =  scriptEntity.RevertErrorMessage;
            ErrorMsg =  scriptEntity.ErrorMessage;
            Id=  scriptEntity.ID;
            RevertScriptContent=  scriptEntity.RevertScriptContent;
            ScriptContent = scriptEntity.ScriptContent;
            ScriptDescription= scriptEntity.ScriptDescription;
            ServerType = scriptEntity.ServerType;
            Success =  scriptEntity.Success;
        }


    }



}
