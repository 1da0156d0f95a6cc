/*
 * Identifies the cube to delete by a whole OlapCubeViewModel rather than by an id, and sends it
 * with a login token.
 */
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class DeleteCubeEntityRequest
    {
        public DeleteCubeEntityRequest()
        { 
        
        }

        public DeleteCubeEntityRequest(string loginToken, OlapCubeViewModel cubeViewModel)
        {
            LoginToken = loginToken;
            CubeViewModel = cubeViewModel;
        }

        public string LoginToken { get; set; }

        public OlapCubeViewModel CubeViewModel { get; set; }
    }
}
