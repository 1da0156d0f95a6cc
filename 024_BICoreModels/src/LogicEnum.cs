/*
 * Logical connective that joins conditions: AND or OR.
 */
namespace BICoreModels
{
    public enum LogicEnum
    {
        AND,
        OR
    }
}
