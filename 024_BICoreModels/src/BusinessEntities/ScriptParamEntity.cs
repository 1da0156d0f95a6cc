/*
 * Holds one named script parameter with its value and environment.
 */
namespace BICoreModels.BusinessEntities
{
    public class ScriptParamEntity
    {
        public string ParamId { get; set; }
        public string ParamName { get; set; }
        public string ParamDescription { get; set; }
        public string ParamValue { get; set; }
        public string EnvironmentID { get; set; }


        /// <summary>
        /// Copies only the name and description from e; ParamId, ParamValue and EnvironmentID keep
        /// their current values.
        /// </summary>
        public void Update(ScriptParamEntity e)
        {
            ParamDescription = e.ParamDescription;
            ParamName = e.ParamName;
        }
    }
}
