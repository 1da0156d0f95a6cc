/*
 * Carries a data entry update: the columns to change, the dimension key fields, and rows of
 * untyped values.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class OnDataEntryUpdateEntity
    {
        public List<string> UpdateColumns { get; set; }
        public List<string> DimensionKeyFields { get; set; }
        public object[][] DataList { get; set; }
    }
}
