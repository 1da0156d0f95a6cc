/*
 * Groups a calculation script, its display text, the tokens it references and the fields that
 * trigger it; both lists are null until assigned.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class EditCalculationEntity
    {
        public string ScriptContent { get; set; }
        public string ScriptDisplayContent { get; set; }
        public List<EditCalculationTokenEntity> ScriptTokens { get; set; }
        public List<EditCalculationTriggerEntity> TiggerEntityList { get; set; }
    }
}
