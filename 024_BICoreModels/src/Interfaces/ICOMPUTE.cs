/*
 * Statement contract exposing an aggregate part and a by part.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.Interfaces
{
    public interface ICOMPUTE : IStatement
    {
        IAggregate Aggregate { get; }
        IBy By { get; }
    }
}
