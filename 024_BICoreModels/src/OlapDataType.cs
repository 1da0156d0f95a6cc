/*
 * Column data types for OLAP elements, with None first as the default.
 */
namespace BICoreModels
{
    public enum OlapDataType
    {
        None,
        Decimal,
        Integer,
        DateTime,
        Long,
        Varchar,
        Char
    }
}
