/*
 * Wraps a single host name, given either through the one-argument constructor or set afterwards on
 * an empty instance.
 */
namespace BICoreModels.ServiceModels
{
    public class CentralPointDescriptionRequest
    {
        public CentralPointDescriptionRequest()
        {
        
        }
        
        public CentralPointDescriptionRequest(string hostname)
        {
            Hostname = hostname;
        }

        public string Hostname { get; set; }
    }
}
