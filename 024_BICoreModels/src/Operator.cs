/*
 * SQL set operators that combine query results: UNION, UNION ALL, EXCEPT, INTERSECT.
 */
namespace BICoreModels
{
    public enum Operator
    {
        UNION,
        UNION_ALL,
        EXCEPT,
        INTERSECT
    }
}
