/*
 * Represents one SQL script with its revert script, server type and data source, and converts it
 * to an installation template script. Instances can be built from any IScripts, refreshed from
 * another instance with Update, or copied with Clone. Of these, only Clone carries
 * InstallationTemplateObjectId; the copy constructor, Update and the conversions neither read nor
 * write it.
 */
using BICoreModels.Interfaces;

using System;

namespace BICoreModels.BusinessEntities
{
    public class SQLScriptEntity : IScripts, ICloneable
    {
        public SQLScriptEntity()
        {
        }

        /// <summary>
        /// Copies each member listed from s; InstallationTemplateObjectId stays null.
        /// </summary>
        public SQLScriptEntity(IScripts s)
        {
            ServerType = s.ServerType;
            ID = s.ID;
            ScriptContent = s.ScriptContent;
            RevertScriptContent = s.RevertScriptContent;
            Description = s.Description;
            IsSpecialScriptForTemplate = s.IsSpecialScriptForTemplate;
            DataSourceId = s.DataSourceId;
        }


        /// <summary>
        /// Gets or sets the server.
        /// </summary>
        /// <value>The server.</value>
        public DataSourceType ServerType { get; set; }

        /// <summary>
        /// Gets or sets the SQL Script.
        /// </summary>
        /// <value>The SQL script.</value>
        public string ScriptContent { get; set; }

        /// <summary>
        /// Gets or sets the I.
        /// </summary>
        /// <value>The I.</value>
        public string ID { get; set; }

        /// <summary>
        /// Gets or sets the friendly description
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets the revert script content.
        /// </summary>
        /// <value>The revert script content.</value>
        public string RevertScriptContent { get; set; }


        public string DataSourceId { get; set; }

        public bool IsSpecialScriptForTemplate { get; set; }

        public string InstallationTemplateObjectId { get; set; }


        /// <summary>
        /// Overwrites content and metadata from e but keeps this object's ID and
        /// InstallationTemplateObjectId.
        /// </summary>
        public void Update(SQLScriptEntity e)
        {
            DataSourceId = e.DataSourceId;
            Description = e.Description;
            IsSpecialScriptForTemplate = e.IsSpecialScriptForTemplate;
            RevertScriptContent = e.RevertScriptContent;
            ScriptContent = e.ScriptContent;
            ServerType = e.ServerType;
        }


        /// <summary>
        /// Maps Description to ScriptDescription and keeps this script's own DataSourceId; envID
        /// becomes the EnvironmentID.
        /// </summary>
        public InstallationTemplateScriptEntity ToInstallationTemplateScriptEntity(string envID)
        {
            return new InstallationTemplateScriptEntity()
            {
                DataSourceID = DataSourceId,
                EnvironmentID = envID,
                ID = ID,
                RevertScriptContent = RevertScriptContent,
                ScriptContent = ScriptContent,
                ScriptDescription = Description,
                IsSpecialScriptForTemplate = IsSpecialScriptForTemplate,
                ServerType = ServerType
            };
        }

        /// <summary>
        /// Same mapping, except that dataSourceID replaces the script's own DataSourceId in the
        /// result.
        /// </summary>
        public InstallationTemplateScriptEntity ToInstallationTemplateScriptEntity(string envID, string dataSourceID)
        {
            return new InstallationTemplateScriptEntity()
            {
                DataSourceID = dataSourceID,
                EnvironmentID = envID,
                ID = ID,
                RevertScriptContent = RevertScriptContent,
                ScriptContent = ScriptContent,
                ScriptDescription = Description,
                IsSpecialScriptForTemplate = IsSpecialScriptForTemplate,
                ServerType = ServerType
            };
        }

        /// <summary>
        /// MemberwiseClone gives a shallow copy of every field, including
        /// InstallationTemplateObjectId, which the copy constructor does not copy.
        /// </summary>
        public object Clone()
        {
            return MemberwiseClone();
        }
    }
}
