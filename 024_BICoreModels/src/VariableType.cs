/*
 * Scope of a variable: global, process, environment, script, special or process parameters.
 */
namespace BICoreModels
{
    public enum VariableType
    {
        GLOBAL,
        PROCESS,
        ENVIRONMENT,
        SCRIPT,
        SPECIALVARIABLE,
        PROCESSPARAMETERS
    }
}
