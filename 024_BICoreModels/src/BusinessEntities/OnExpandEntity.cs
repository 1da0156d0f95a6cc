/*
 * Names the selected group field together with the full list of group fields.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class OnExpandEntity
    {
        public string SelectedGroupField { get; set; }
        public List<string> GroupFields { get; set; }
    }
}
