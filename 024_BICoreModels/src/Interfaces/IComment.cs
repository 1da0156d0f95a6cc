/*
 * Exposes a single Comments string for any object that carries comments.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.Interfaces
{
    public interface IComment
    {
        string Comments { get; set; }
    }
}
