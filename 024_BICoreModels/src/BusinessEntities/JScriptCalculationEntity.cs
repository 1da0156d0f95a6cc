/*
 * Holds script text and display text, both defaulting to empty, plus a token list that stays null
 * until set.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class JScriptCalculationEntity
    {
        public string ScriptContent { get; set; } = string.Empty;
        public string ScriptDisplayContent { get; set; } = string.Empty;
        public List<JScriptCalculationTokenEntity> ScriptTokens { get; set; }

    }
}
