/*
 * Links a cube ID to an environment ID; both are null until set.
 */
namespace BICoreModels.ViewModels
{
    public class CubeEnvironmentViewModel
    {
        public CubeEnvironmentViewModel()
        {

        }

        public string CubeID { get; set; }
        public string EnvironmentID { get; set; }
    }
}
