/*
 * Groups, under one data source ID, each installation object with the SQL scripts that belong to
 * it.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class EnvironmentScriptsContainerForCentralPointObjects
    {
        public string DataSourceID { get; set; }
        /// <summary>
        /// This is a list of pairs rather than a dictionary, so the same object may appear more
        /// than once; it starts empty.
        /// </summary>
        public List<KeyValuePair<InstallationObjectEntity, List<SQLScriptEntity>>> ObjectsScripts { get; set; } = new();

        public EnvironmentScriptsContainerForCentralPointObjects()
        {
        }

        public EnvironmentScriptsContainerForCentralPointObjects(string dataSourceID)
        {
            DataSourceID = dataSourceID;
        }
    }
}
