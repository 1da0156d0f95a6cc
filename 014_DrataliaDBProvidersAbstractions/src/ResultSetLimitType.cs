using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// The Description is the display form of the limit syntax, where x stands for the row count.
    /// </summary>
    public enum ResultSetLimitType
    {
        /// <summary>
        /// Top x = limit the results to x rows.
        ///    Select
        ///    Top x
        ///    Position = After Select
        /// /// </summary>       
        [Description("TOP x ")]
        Top_x,

        /// <summary>
        /// Selects the first number of rows from the result set.
        ///   Select
        ///    Stuff Here ...
        ///    Limit x
        ///    Position = EndOfQuery
        /// </summary>
        [Description("LIMIT x")]
        Limit_x,

        /// <summary>
        /// Follows the pattern of select -> first and that syntax 
        /// is bounded with expressions before select -> from -> where
        ///     Select
        ///     First x ...collist...
        ///     Position = AfterSelect
        /// </summary>
        [Description("FIRST x ")]
        First_x,

        /// <summary>
        /// Rows fetched based on the number of row keyword found within the where clause.
        ///     Select
        ///     ...collist...
        ///     Where ...
        ///     ... and rownum &lt;= x
        ///     (oracle)
        ///     Position = In WhereClause
        /// </summary>
        [Description("ROWNUM <= x")]
        RowNum_x,

        /// <summary>
        /// Fetch first rows clause.
        ///     Select
        ///     :select list
        ///     Fetch First x rows only
        ///     (pervasive &amp; oracle 12.0 or higher)
        /// /// </summary>
        [Description("FETCH FIRST x ROWS ONLY")]
        Fetch_First_x_Rows_Only,

        /// <summary>
        /// Sets the number of rows per sql statement. It is a setting vs a function.
        /// Ex. Set Rowcount 10 -> Select ... from ... where ...
        /// (sql server only)
        /// </summary>
        [Description("SET ROWCOUNT x")]
        Set_RowCount_x,

        /// <summary>
        /// Custom SQL syntax for limiting results from query. If used, resultSetLimitPosition should be set to ResultSetLimitPosition.EndOfQuery
        /// Batch sql limit syntax should use variables {X} and {OFFSET} for replacement of the limit values. (only used in batches found in 
        /// RSB as of 9/25/25).
        /// Examples.
        /// LIMIT {X}
        /// FETCH FIRST  {X} ROWS ONLY
        /// LIMIT {X} OFFSET {OFFSET}
        /// </summary>
        [Description(@"CUSTOM EXPRESSION PROVIDED. EX. LIMIT {X}")]
        Other
    }
}
