/*
 * Carries one multilingual text entry in flat form: its Guid, the record it refers to, language,
 * text, status, resource type, process, order and an optional timestamp.
 */
using System;
using BICoreModels;


namespace ORMModels.DomainModels
{
   public class MultiLangItemBulk
    {
        public string Guid { get; set; } = string.Empty;
        public string RefId { get; set; } = string.Empty;
        public string LanguageId { get; set; } = string.Empty;
        public string Description { get; set; } = string.Empty;
        /// <summary>
        /// StatusId starts as "A"; the other strings start empty, except ProcessId, which starts as
        /// null.
        /// </summary>
        public string StatusId { get; set; } = "A";
        public MultilangResourceType ResourceType { get; set; }
        public string ProcessId { get; set; }
        public int ResourceOrder { get; set; }
        public DateTime? ResTimeStamp { get; set; } 
    }
}
