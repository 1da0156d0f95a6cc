/*
 * A flat environment contract that repeats the IEntity members instead of inheriting them, and
 * exposes data sources through GetDataSource and a key/value array.
 */
namespace BICoreModels.Interfaces
{
    using System.ComponentModel.DataAnnotations;
    using System.ComponentModel;
    using System.Text.Json.Serialization;
    using Newtonsoft.Json;

    public interface IEnvironment4Vb6
    {
        public string ID { get; set; }

        public string Description { get; set; }

        public string ShortDescription { get; set; }

        public bool IsDefault { get; set; }               

        public IDataSource GetDataSource(string dataSourceId);
       
        /// <summary>
        /// Array form of the key/data-source pairs; IEnvironment holds them as a dictionary
        /// instead.
        /// </summary>
        public IKeyValueDataSource[] DataSourcesKV { get; }
    }
}
