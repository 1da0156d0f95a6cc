namespace BICoreModels.Interfaces
{
    using System.ComponentModel.DataAnnotations;
    using System.ComponentModel;
    using System;
    using System.Text.Json.Serialization;
    using Newtonsoft.Json;
    using BICoreModels.BusinessEntities;

    /// <summary>
    /// Interface that define that each element in our solution has ID and
    /// Short Description Properties
    /// </summary>
    public interface IEntity : ICloneable
    {
        /// <summary>
        /// Kept as a string so both GUID text and other key formats fit.
        /// </summary>
        public string ID { get; set; }

        public string Description { get; set; }
    }
}
