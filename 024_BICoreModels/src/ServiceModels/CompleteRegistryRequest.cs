/*
 * Wraps one data source entity. There is no empty constructor, so every instance is built from a
 * data source argument.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class CompleteRegistryRequest
    {
        public DataSourceEntity DataSource { get; set; }

        public CompleteRegistryRequest(DataSourceEntity dataSource)
        {
            DataSource = dataSource;
        }
    }
}
