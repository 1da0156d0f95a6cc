/*
 * Describes a report header tied to a master grid ID: a list of column widths by field key, plus
 * styles for the top and bottom rows. Style values, FontSize and FontWeight included, are strings
 * here, unlike the numeric ones in CustomTotalViewEntity.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class HeaderEntity
    {
        public string MasterGridId { get; set; }
        public List<HeaderFieldEntity> Columns { get; set; }
        public HeaderRowStyleEntity TopRowStyle { get; set; }
        public HeaderRowStyleEntity BottomRowStyle { get; set; }

        public HeaderEntity()
        {
        }
    }

    public class HeaderRowStyleEntity
    {
        public string Background { get; set; }
        public string Foreground { get; set; }
        public string FontSize { get; set; }
        public string FontWeight { get; set; }

        public HeaderRowStyleEntity()
        {
        }
    }

    public class HeaderFieldEntity
    {
        public string FieldKey { get; set; }
        public double Width { get; set; }

        public HeaderFieldEntity()
        {
        }
    }


}
