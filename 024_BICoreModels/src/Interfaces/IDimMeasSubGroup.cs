/*
 * Contract for an ordered subgroup with a string ID and description; IProcess keeps separate lists
 * of it for measures, dimensions and descriptions.
 */
namespace BICoreModels.Interfaces
{
    using System.ComponentModel.DataAnnotations;
    using System.ComponentModel;
    using System.Text.Json.Serialization;
    using Newtonsoft.Json;
    using BICoreModels.BusinessEntities;

    public interface IDimMeasSubGroup
    {
        public string ID { get; set; }

        public string Description { get; set; }

        public int Order { get; set; }
    }
}
