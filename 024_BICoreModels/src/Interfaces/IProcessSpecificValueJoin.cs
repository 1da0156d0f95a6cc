/*
 * A join condition that compares one aliased table field with fixed values through a
 * CaltetixFilterOperator, holding a value and a second value.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IProcessSpecificValueJoin
    {
        string FromTableAlias { get; set; }

        string FromField { get; set; }

        string Value { get; set; }

        string SecondValue { get; set; }

        CaltetixFilterOperator Operator { get; set; }
    }
}
