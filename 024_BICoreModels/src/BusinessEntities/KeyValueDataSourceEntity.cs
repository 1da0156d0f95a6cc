/*
 * Pairs a string key with a data source, as built by EnvironmentEntity.DataSourcesKV.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class KeyValueDataSourceEntity : KeyValueEntity<string, IDataSource>, IKeyValueDataSource { }
}
