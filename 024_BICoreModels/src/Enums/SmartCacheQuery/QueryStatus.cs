namespace BICoreModels.Enums.SmartCacheQuery
{
    /// <summary>
    /// It should correspond to the same values from AsyncExecutionState enum
    /// </summary>
    public enum QueryStatus
    {
        /// <summary>
        /// Order is meant to match AsyncExecutionState, so values must not be reordered here alone.
        /// </summary>
        Processing,
        DbError,
        Cancelled,
        EOF
    }
}
