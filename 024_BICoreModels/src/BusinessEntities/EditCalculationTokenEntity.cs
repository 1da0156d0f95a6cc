/*
 * Maps a token name used in a calculation script to a field key; both default to empty strings,
 * and the parameterless constructor keeps those defaults.
 */
namespace BICoreModels.BusinessEntities
{
    public class EditCalculationTokenEntity : BICoreModels.Interfaces.ICalculationTokenEntity
    {
        public string TokenName { get; set; } = string.Empty;
        public string TokenFieldKey { get; set; } = string.Empty;

        public EditCalculationTokenEntity() { }

        public EditCalculationTokenEntity(string tokenName, string tokenFieldKey)
        {
            TokenName = tokenName;
            TokenFieldKey = tokenFieldKey;
        }
    }
}
