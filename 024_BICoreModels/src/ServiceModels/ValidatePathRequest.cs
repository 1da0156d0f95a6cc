/*
 * Request holding a path and a host name, set by the constructor or directly, with no validation
 * of either.
 */
using BICoreModels.Models;

namespace BICoreModels.ServiceModels
{
    public class ValidatePathRequest
    {
        public ValidatePathRequest()
        {

        }

        public ValidatePathRequest(string path, string hostName)
        {
            Path = path;
            HostName = hostName;
        }

        public string Path { get; set; }
        public string HostName { get; set; }
    }
}
