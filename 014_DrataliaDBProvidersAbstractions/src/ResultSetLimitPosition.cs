namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// Position of where the result set limit statement for a select.
    /// </summary>
    public enum ResultSetLimitPosition
    {
        /// <summary>
        /// 	For XML:		SELECT TOP X                        Then Continue Building the Select Statement Based On Provider Syntax
        ///     For Limit:      Select
        /// </summary>
        AfterSelect,

        /// <summary>
        ///     For XML:		WHERE row &lt;= X		    Example: 			WHERE ROW_NUMBER() OVER(ORDER BY col1) &lt;= {X}
        /// </summary>
        InWhereClause,

        /// <summary>
        /// 	For XML:		FOR XML Path('')        Example: 			FOR XML Path('')
        ///     For Limit:      Select _ ,Limit @x
        /// </summary>
        EndOfQuery,

        /// <summary>
        /// Use for set rowcount that affects all sql statements. Row limit is placed one time with result set limit executions.
        /// </summary>
        BeginningOfQuery
    }
}
