/*
 * Holds one key and value together with two URLs, a backend host name, a mode flag and storage
 * connection settings, exposed through ICentralPointMapping.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ViewModels
{
    public class CentralPointViewModel: ICentralPointMapping
    {
        public string Key { get; set; }
        public string Value { get; set; }
        public string OlapUrl { get; set; }
        public string DistributionUrl { get; set; }
        public string BackendHostName { get; set; }
        public bool SageMode { get; set; }
        public string AzStorageAccountConnectionString { get; set; }
        public string AzFileShareName { get; set; }
    }
}
