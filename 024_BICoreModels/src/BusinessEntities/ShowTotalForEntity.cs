/*
 * Lists the columns to total. The list starts empty, not null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ShowTotalForEntity
    {
        public List<ColumnShowTotalEntity> Columns { get; set; }
            = new List<ColumnShowTotalEntity>();
    }
}
