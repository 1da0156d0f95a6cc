/*
 * An IEntity environment with a short description, a default flag and its data sources keyed by
 * string.
 */
namespace BICoreModels.Interfaces
{
    using System.ComponentModel.DataAnnotations;
    using System.Collections.Generic;
    using System.Text.Json.Serialization;
    using Newtonsoft.Json;

    public interface IEnvironment : IEntity
    {
        public string ShortDescription { get; set; }

        public bool IsDefault { get; set; }

        public IDictionary<string, IDataSource> DataSources { get; set; }
    }
}
