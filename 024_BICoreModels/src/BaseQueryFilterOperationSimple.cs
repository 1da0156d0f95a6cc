namespace BICoreModels
{
    /// <summary>
    /// The comparisons a simple query filter makes between a field and its values.
    /// </summary>
    public enum BaseQueryFilterOperationSimple
    {
        equal,
        not,
        like,
        notLike,
        greaterThan,
        greaterEqual,
        smallerThan,
        smallerEqual,
        between,
        notBetween,
        inList,
        notInList,
        isNull,
        isNotNull
    }
}
