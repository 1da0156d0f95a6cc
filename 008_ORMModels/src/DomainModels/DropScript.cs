/*
 * Stores a script text tied to one environment, data source and cube, keyed by ID, which is the
 * inherited Id.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class DropScript: Entity<string>, IAggregateRoot
    {
        public string ID { get => Id; set => Id = value; }
        public string Script { get; set; } = string.Empty;
        public string EnvironmentID { get; set; }
        public string DatasourceID { get; set; }
        public string CubeID { get; set; }

        public DropScript()
        {
        }

        /// <summary>
        /// Parameters arrive as environment, data source, cube, then script. All are strings, so
        /// passing them in a wrong order would compile silently.
        /// </summary>
        public DropScript(string id, string environmentID, string datasourceID, string cubeID, string script)
            : this()
        {
            ID = id;
            CubeID = cubeID;
            EnvironmentID = environmentID;
            DatasourceID = datasourceID;
            Script = script;
        }
    }
}
