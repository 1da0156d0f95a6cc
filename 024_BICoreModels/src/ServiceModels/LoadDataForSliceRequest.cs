/*
 * Request to load data for one slice of a cube, given a login token, a cube id, a slice id, and an
 * array of environment ids.
 */
namespace BICoreModels.ServiceModels
{
    public class LoadDataForSliceRequest
    {
        public LoadDataForSliceRequest()
        {
        }

        /// <summary>
        /// Note the argument order puts the environments array before the slice id.
        /// </summary>
        public LoadDataForSliceRequest(string loginToken, string cubeId, string[] environments, string sliceId)
        {
            LoginToken = loginToken;
            CubeId = cubeId;
            Environments = environments;
            SliceId = sliceId;
        }

        public string LoginToken { get; set; }
        public string CubeId { get; set; }
        public string[] Environments { get; set; }
        public string SliceId { get; set; }
    }
}
