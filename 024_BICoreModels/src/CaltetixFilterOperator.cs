/*
 * Lists filter comparison operators: null checks, ordered comparisons, equality, text
 * contains/starts/ends, set membership and ranges, several paired with a negated form.
 */
namespace BICoreModels
{
    public enum CaltetixFilterOperator
    {
        ISNOTNULL,
        ISNULL,
        GREATERTHAN,
        GREATEROREQUALTHAN,
        LESSTHAN,
        LESSOREQUALTHAN,
        EQUAL,
        DIFFERENT,
        CONTAINS,
        NOTCONTAINS,
        ENDWITH,
        STARTWITH,
        IN,
        NOTIN,
        BETWEEN,
        NOTBETWEEN
    }
}
