/*
 * Pairs a script token name with a field key string.
 */
namespace BICoreModels.Interfaces
{
    public interface IJScriptCalculationToken
    {
        string TokenName { get; set; }

        string TokenFieldKey { get; set; }
    }
}
