/*
 * An IEntity resource for multilingual content, typed by MultilangResourceType and a subtype, tied
 * to a reference ID, process and language, with an order, status and flag.
 */
namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface that defines a multilang resource
    /// </summary>
    public interface IMultilangResource : IEntity, ICloneable
    {
        public MultilangResourceType ResourceType { get; set; }

        public string SubType { get; set; }

        public string RefId { get; set; }

        public string ProcessId { get; set; }

        public int ResourceOrder { get; set; }

        public string LanguageId { get; set; }

        public string StatusId { get; set; }

        public string Flag { get; set; }        
    }
}
