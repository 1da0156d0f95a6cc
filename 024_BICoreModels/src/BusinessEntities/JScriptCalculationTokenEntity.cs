/*
 * Maps a script token name to a field key, with empty-string defaults kept by the parameterless
 * constructor; it has the same shape as EditCalculationTokenEntity.
 */
namespace BICoreModels.BusinessEntities
{
    public class JScriptCalculationTokenEntity : BICoreModels.Interfaces.ICalculationTokenEntity
    {
        public string TokenName { get; set; } = string.Empty;
        public string TokenFieldKey { get; set; } = string.Empty;

        public JScriptCalculationTokenEntity() { }

        public JScriptCalculationTokenEntity(string tokenName, string tokenFieldKey)
        {
            TokenName = tokenName;
            TokenFieldKey = tokenFieldKey;
        }
    }
}
