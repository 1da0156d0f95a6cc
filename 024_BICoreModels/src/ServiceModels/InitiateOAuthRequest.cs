/*
 * Starts an OAuth flow for a data source with a caller-given state string. With no parameterless
 * constructor, each instance is created with both values.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class InitiateOAuthRequest
    {
        public InitiateOAuthRequest(DataSourceEntity dataSource, string state)
        {
            DataSource = dataSource;
            State = state;
        }

        public DataSourceEntity DataSource { get; set; }

        public string State { get; set; }
    }
}
