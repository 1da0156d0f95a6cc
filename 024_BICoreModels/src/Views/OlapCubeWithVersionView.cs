/*
 * Summarizes a cube by id, key, description, active flag, version number and database type.
 */
namespace BICoreModels.Views
{
    public class OlapCubeWithVersionView
    {
        public string ID { get; set; }

        public string Description { get; set; }

        public bool IsActive { get; set; }

        public string CubeKey { get; set; }

        public int Version { get; set; }
        public DataSourceType DataBaseType { get; set; }
    }

}
