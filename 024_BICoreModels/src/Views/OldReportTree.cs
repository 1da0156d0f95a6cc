using BICoreModels.BusinessEntities;
using System;

namespace BICoreModels.Views
{
    /// <summary>
    /// Old Report Tree replaces ReportTree and is designed to be compatible with the API side. 
    /// </summary>
    public class OldReportTree
    {
        public string ID { get; set; }
        public ItemType Type { get; set; }
        /// <summary>
        /// Defaults to ADMIN as owner and to *PUBLIC for GroupPublishedFor.
        /// </summary>
        public string Owner { get; set; } = "ADMIN";
        public string ParentId { get; set; }
        public string Description { get; set; }
        public int SequenceInParent { get; set; }
        public bool IsLocked { get; set; }
        public string GroupPublishedFor { get; set; } = "*PUBLIC";
        public int Version { get; set; }


        public OldReportTree()
        {
        }

        
    }
}
