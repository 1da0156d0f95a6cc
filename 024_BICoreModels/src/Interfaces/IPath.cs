/*
 * Wraps an ICentralPointSettings value under a property named Path.
 */
namespace BICoreModels.Interfaces
{
    public interface IPath
    {
        ICentralPointSettings Path { get; set; }
    }
}
