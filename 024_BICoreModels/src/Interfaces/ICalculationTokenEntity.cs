/*
 * Pairs a calculation token name with the key of its field.
 */
namespace BICoreModels.Interfaces
{
    public interface ICalculationTokenEntity
    {
        string TokenName { get; set; }
        string TokenFieldKey { get; set; }
    }
}
