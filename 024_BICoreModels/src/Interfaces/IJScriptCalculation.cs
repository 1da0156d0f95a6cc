/*
 * A script calculation: the script text, a display form of it, and its tokens.
 */
namespace BICoreModels.Interfaces
{
    using System.Collections.Generic;
    using BICoreModels.BusinessEntities;

    public interface IJScriptCalculation
    {
        string ScriptContent { get; set; }

        string ScriptDisplayContent { get; set; }

        /// <summary>
        /// Holds concrete JScriptCalculationTokenEntity items, not the IJScriptCalculationToken
        /// interface.
        /// </summary>
        List<JScriptCalculationTokenEntity> ScriptTokens { get; set; }
    }
}
