/*
 * Asks for all column metadata of a process, naming the environment and data source by id and
 * passing the BIProcess object itself.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class LoadAllMetadataForProcessRequest
    {
        public LoadAllMetadataForProcessRequest() { }
        public LoadAllMetadataForProcessRequest(string loginToken, string envId, string dataSourceId, BIProcess process)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DataSourceId = dataSourceId;
            Process = process;
        }

        public string LoginToken { get; set; }

        public string EnvId { get; set; }

        public string DataSourceId { get; set; }

        public BIProcess Process { get; set; }
    }
}
