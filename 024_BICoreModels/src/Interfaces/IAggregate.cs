/*
 * Statement contract that collects aggregate operators, each paired with an expression string.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.Interfaces
{
    public interface IAggregate : IStatement
    {
        void Add(Aggregate_Operator op, string expression);
    }
}
