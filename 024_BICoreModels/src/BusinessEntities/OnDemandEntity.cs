/*
 * Request for on-demand data: a list of field filters plus a group field.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class OnDemandEntity
    {
        public List<OnDemandFieldEntity> FilterData { get; set; }
        public string GroupField { get; set; }
    }

    /// <summary>
    /// One field key with its filter text. IsOthers is false unless set.
    /// </summary>
    public class OnDemandFieldEntity
    {
        public string FieldKey { get; set; }
        public string Filter { get; set; }
        public bool IsOthers { get; set; } = false;
    }
}
