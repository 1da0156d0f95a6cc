/*
 * Groups a login token with an array of cube view models and an array of environment names for one
 * multi-cube build call.
 */
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class BuildMultipleOlapCubesRequest
    {
        public BuildMultipleOlapCubesRequest()
        {
        
        }

        /// <summary>
        /// Stores the caller's arrays by reference, so later changes to them show through here.
        /// </summary>
        public BuildMultipleOlapCubesRequest(string loginToken, OlapCubeViewModel[] cubes, string[] environments)
        {
            LoginToken = loginToken;
            Cubes = cubes;
            Environments = environments;
        }

        public string LoginToken { get; set; }

        public OlapCubeViewModel[] Cubes { get; set; }

        public string[] Environments { get; set; }
    }
}
