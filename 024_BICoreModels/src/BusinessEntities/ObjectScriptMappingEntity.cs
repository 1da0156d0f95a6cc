/*
 * Links an installed object, by data source and object ID, to the IDs of its scripts, with its
 * installation type and whether it is an update.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ObjectScriptMappingEntity
    {
        public string ObjectDataSourceId { get; set; }
        public string ObjectId { get; set; }
        public List<string> ScriptIds { get; set; }
        public bool IsUpdate { get; set; }
        public InstallationObjectType Type { get; set; }
        /// <summary>
        /// Leaves IsUpdate false, which only the other constructor sets; ScriptIds keeps the
        /// caller's list rather than a copy.
        /// </summary>
        public ObjectScriptMappingEntity(string objectDataSourceId, string objectID, List<string> scriptIds, InstallationObjectType type)
        {
            ObjectDataSourceId = objectDataSourceId;
            ScriptIds = scriptIds;
            ObjectId = objectID;
            Type = type;
        }

        public ObjectScriptMappingEntity(string objectDataSourceId, string objectID, List<string> scriptIds, bool isUpdated, InstallationObjectType type)
        {
            ObjectDataSourceId = objectDataSourceId;
            ScriptIds = scriptIds;
            ObjectId = objectID;
            IsUpdate = isUpdated;
            Type = type;
        }
    }
}
