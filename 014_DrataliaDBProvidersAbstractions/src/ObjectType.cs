/*
 * Database object kinds; Unknown is 0, the default for unset values.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum ObjectType
    {
        Unknown,
        Table,
        View,
        StoredProcedure,
        Function
    }
}
