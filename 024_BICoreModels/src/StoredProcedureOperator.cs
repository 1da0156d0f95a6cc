/*
 * How a stored procedure parameter takes values: single, multiple, or a from-to range.
 */
namespace BICoreModels
{
    public enum StoredProcedureOperator
    {
        Single,
        Multiple,
        FromTo
    }
}
