/*
 * A multilingual resource: a description tied to a resource type, subtype, reference, process and
 * language, with order, status and a flag, plus cloning and a language test.
 */
using System;
using BICoreModels;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class MultilangResourceEntity : IMultilangResource
    {
        public string ID { get; set; }
        public string Description { get; set; }
        public MultilangResourceType ResourceType { get; set; }
        public string SubType { get; set; }
        public string RefId { get; set; }
        public string RefIdDisplay { get; set; }
        public string ProcessId { get; set; }
        public int ResourceOrder { get; set; }
        public string LanguageId { get; set; }
        public string StatusId { get; set; }
        public string Flag { get; set; }
        /// <summary>
        /// Builds a separate instance through an object initializer, so later property changes on
        /// one do not reach the other.
        /// </summary>
        public object Clone()
        {
            return new MultilangResourceEntity()
            {
                ID = ID,
                Description = Description,
                ResourceType = ResourceType,
                RefId = RefId,
                ProcessId = ProcessId,
                ResourceOrder = ResourceOrder,
                LanguageId = LanguageId,
                StatusId = StatusId,
                Flag = Flag
            };
        }
        public bool IsInternalLanguage()
        {
            // A case-insensitive substring test: "EN-us" or "fr-CA" gives true, "de-DE" gives
            // false, and a null LanguageId throws NullReferenceException.
            if (LanguageId.IndexOf("en", StringComparison.OrdinalIgnoreCase) != -1 ||
                LanguageId.IndexOf("fr", StringComparison.OrdinalIgnoreCase) != -1)
            {
                return true;
            }
            return false;
        }
    }
}
