/*
 * Holds the results of installation scripts. ScriptsExecutedOnEnvironments maps a key to a
 * ScriptsExecutedOnADataSource, which in turn maps a string key to script lists, giving a
 * two-level lookup. ImportedObjectsByEnvironmentAndDataSource gathers, for one data source ID,
 * each imported object together with its scripts and a flag.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;

namespace BICoreModels.BusinessEntities
{
    public class ScriptsExecutedOnADataSource
    {
        public Dictionary<string, List<InstallationTemplateScriptEntity>> ScriptsExecutedOnADataSources { get; set; } =
            new Dictionary<string, List<InstallationTemplateScriptEntity>>();

        public ScriptsExecutedOnADataSource()
        {
        }
    }

    public class ScriptsExecutedOnEnvironments
    {
        //the string is the environment
        public Dictionary<string, ScriptsExecutedOnADataSource> ScriptsExecutedOnAnEnvironment { get; set; } =
            new Dictionary<string, ScriptsExecutedOnADataSource>();

        public ScriptsExecutedOnEnvironments()
        {
        }
    }

    public class ImportedObjectsByEnvironmentAndDataSource
    {
        public string DataSourceID { get; set; }
        /// <summary>
        /// Each tuple holds an object, its scripts and a flag; as a list it allows repeated
        /// objects, and it starts empty.
        /// </summary>
        public List<Tuple<InstallationObjectEntity, List<InstallationTemplateScriptEntity>, bool>> ObjectsScripts { get; set; }=new List<Tuple<InstallationObjectEntity,List<InstallationTemplateScriptEntity>, bool>>();

        public ImportedObjectsByEnvironmentAndDataSource()
        {
        }

        public ImportedObjectsByEnvironmentAndDataSource(string dataSourceID)
        {
            DataSourceID = dataSourceID;
        }
    }
}
