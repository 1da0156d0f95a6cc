/*
 * Holds a keyed list of field views. The Association attribute ties FieldViewList to this view
 * through matching PKey values on both sides.
 */
#region

using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessViewEntity
    {
        public ProcessViewEntity()
        {
            FieldViewList = new List<FieldViewEntity>();
        }

        [Key]
        public int PKey { get; set; }

        [Association("ProcessViewEntity_FieldViewList", "PKey", "PKey")]
        public List<FieldViewEntity> FieldViewList { get; set; }
    }
}
