/*
 * Read-only pair of a string key and an IDataSource value, the element type of
 * IEnvironment4Vb6.DataSourcesKV.
 */
namespace BICoreModels.Interfaces
{

    public interface IKeyValueDataSource
    {
        public string Key { get; }

        public IDataSource Value { get; }
    }
}
