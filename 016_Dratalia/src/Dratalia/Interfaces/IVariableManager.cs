using System.Collections.Generic;
using BICoreModels.Interfaces;

namespace Dratalia.Interfaces
{
    public interface IVariableManager
    {
        /// <summary>
        /// bypassCache forces a fresh read instead of a cached value.
        /// </summary>
        object GetVariableValue(string token, string envId, string variableId, bool bypassCache = false);

        void UpdateVariableValue(string token, IProcessVariable variable);

        /// <summary>
        /// withQuotes wraps the returned value in quotes for use inside a script.
        /// </summary>
        string GetSpecialVariableValue(string loginToken, string variable, string envId, bool withQuotes = false);

        /// <summary>
        /// Numbers in the parameters are handled as numbers when isNumeric is true.
        /// </summary>
        string EvaluateJScript(string script, bool isNumeric, IDictionary<string, object> parameterValuePair = null);

        object EvaluateVBScript(string token, string key, string script, IDictionary<string, object> parameterValuePair = null, bool isNumeric = false);

        string EvaluateVariable(string token, string envId, IProcessVariable pVar);

        /// <summary>
        /// pVar is only meaningful when the call returns true.
        /// </summary>
        bool GetGlobalVariable(string token, string envId, string variableId, out IProcessVariable pVar);

        /// <summary>
        /// Resolves global variables syntax in plain text(no html allowed) content.
        /// </summary>
        /// <param name="loginToken">login token.</param>
        /// <param name="envId">enviroment id.</param>
        /// <param name="textToFormat">text to format containing global variable syntax.</param>
        /// <returns>text where syntax is resolved.</returns>
        string ResolveGlobalVariablesForPlainText(string loginToken, string envId, string textToFormat);

        /// <summary>
        /// Resolves special variables syntax in plain text(no html allowed) content.
        /// </summary>
        /// <param name="loginToken">login token.</param>
        /// <param name="envId">enviroment id.</param>
        /// <param name="textToFormat">text to format containing global variable syntax.</param>
        /// <returns>text where syntax is resolved.</returns>
        string ResolveSpecialVariablesForPlainText(string loginToken, string envId, string textToFormat);

        /// <summary>
        /// Resolves variables syntax in plain text(no html allowed) content (contains special and global).
        /// </summary>
        /// <param name="loginToken">login token.</param>
        /// <param name="envId">enviroment id.</param>
        /// <param name="textToFormat">text to format containing global variable syntax.</param>
        /// <returns>text where syntax is resolved.</returns>
        string ResolveVariablesForPlainText(string loginToken, string envId, string textToFormat);

        /// <summary>
        /// Lets callers skip resolving text that holds no variable syntax.
        /// </summary>
        bool HasVariablesToResolve(string subject);
    }
}
