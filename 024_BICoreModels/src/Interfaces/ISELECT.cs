namespace BICoreModels.Interfaces
{
    /// <summary>
    /// Builds a SELECT statement from its clauses; each clause is itself an IStatement so it can be
    /// composed and rendered separately.
    /// </summary>
    public interface ISELECT : IStatement
    {
        /// <summary>
        /// Represents the ALL/DISTINCT part of a SELECT statement.
        /// </summary>
        ALL_DISTINCT ALL_DISTINCT { get; set; }

        /// <summary>
        /// Represents the Top part of a SELECT statement.
        /// </summary>
        void Top(string topExpression);

        /// <summary>
        /// Represents the Top part of a SELECT statement.
        /// </summary>
        void Top(string topExpression, PERCENT percent);

        /// <summary>
        /// Represents the Top part of a SELECT statement.
        /// </summary>
        void Top(string topExpression, WITH_TIES with_ties);

        /// <summary>
        /// Represents the Top part of a SELECT statement.
        /// </summary>
        void Top(string topExpression, PERCENT percent, WITH_TIES with_ties);

        /// <summary>
        /// Read-only; the list is filled through the ISelectList returned by CreateSelectList
        /// rather than set as text.
        /// </summary>
        string Select_list { get; }

        /// <summary>
        /// Returns a new select list to populate with columns, expressions and aliases.
        /// </summary>
        ISelectList CreateSelectList();

        /// <summary>
        /// Represents the INTO part of a SELECT statement.
        /// </summary>
        IINTO INTO { get; set; }

        /// <summary>
        /// Represents the FROM part of a SELECT statement.
        /// </summary>
        IFROM FROM { get; set; }

        /// <summary>
        /// Represents the WHERE part of a SELECT statement.
        /// </summary>
        IWHERE WHERE { get; set; }

        /// <summary>
        /// Represents the GROUPBY part of a SELECT statement.
        /// </summary>
        IGROUPBY GROUPBY { get; set; }

        /// <summary>
        /// Represents the HAVING part of a SELECT statement.
        /// </summary>
        IHAVING HAVING { get; set; }
    }
}
