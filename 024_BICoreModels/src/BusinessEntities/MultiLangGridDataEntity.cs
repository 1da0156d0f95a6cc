/*
 * Grid row types for multilingual resources: MultiLangGridRowEntity holds a resource's type,
 * group, reference and process with display texts and one description per language, and
 * MultiLangGridRowType names a resource group.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class MultiLangGridRowEntity
    {
        /// <summary>
        /// Starts MultiLangDescriptions empty so rows can take descriptions without a null check.
        /// </summary>
        public MultiLangGridRowEntity()
        {
            MultiLangDescriptions = new List<MultiLangDescriptionEntity>();
        }
        public List<MultiLangDescriptionEntity> MultiLangDescriptions { get; set; }
        public string ResourceType { get; set; }
        public string ResourceGroup { get; set; }
        public string ResourceSubType { get; set; }
        public string RefId { get; set; }
        public string ProcessId { get; set; }
        public string ResTypeDisplay { get; set; }
        public string RefIdDisplay { get; set; }
    }
    public class MultiLangGridRowType
    {
        public string ResourceGroup { get; set; }
        public string Description { get; set; }
        public string RegroupCode { get; set; }
    }
}
