/*
 * Purpose of generated SQL: default, aggregate, pivot total or query validation.
 */
namespace BICoreModels
{
    public enum SqlGenerationType
    {
        Default,
        ForAggregate,
        ForPivotTotal,
        ValidateQuery
    }
}
