/*
 * Lists filter comparison operators, with NONE first as the default, and negated pairs for
 * equality, membership, range, null checks and LIKE.
 */
namespace BICoreModels
{
    public enum OperatorEnum
    {
        NONE,
        EQUALS,
        NOTEQUALS,
        IN,
        NOTIN,
        BETWEEN,
        NOTBETWEEN,
        GREATERTHAN,
        GREATEREQUALS,
        LESSTHAN,
        LESSEQUALS,
        ISNULL,
        ISNOTNULL,
        LIKE,
        NOTLIKE
    }
}
