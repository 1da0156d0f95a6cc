/*
 * Names one cube by its string id and pairs it with a login token and an array of environment
 * names.
 */
namespace BICoreModels.ServiceModels
{
    public class BuildOlapCubeRequest
    {
        public BuildOlapCubeRequest()
        {
        
        }

        public BuildOlapCubeRequest(string loginToken, string cubeId, string[] environments)
        {
            LoginToken = loginToken;
            CubeId = cubeId;
            Environments = environments;
        }

        public string LoginToken { get; set; }

        public string CubeId { get; set; }

        public string[] Environments { get; set; }
    }
}
