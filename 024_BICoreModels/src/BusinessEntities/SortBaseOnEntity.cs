/*
 * Ordered list of sort fields. It starts as an empty list rather than null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class SortBaseOnEntity
    {
        public List<SortBaseOnFieldEntity> Fields { get; set; } =
            new List<SortBaseOnFieldEntity>();
    }
}
