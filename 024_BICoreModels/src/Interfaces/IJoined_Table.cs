/*
 * Adds joins to a table source; each join form has a string table-source overload and an ISELECT
 * subquery overload that also takes an alias.
 */
namespace BICoreModels.Interfaces
{

    public interface IJoined_Table : IStatement
    {
        void JOIN(JOIN_TYPE join, string table_source, string search_condition);

        /// <summary>
        /// Same as the overload above but with an extra JOIN_HINT.
        /// </summary>
        void JOIN(JOIN_TYPE join, JOIN_HINT join_hint, string table_source, string search_condition);

        void CrossJoin(string table_source);

        /// <summary>
        /// ApplyJoin takes CROSS_OUTER instead of JOIN_TYPE and has no search condition, as does
        /// CrossJoin.
        /// </summary>
        void ApplyJoin(CROSS_OUTER join, string right_table_source);

        void JOIN(JOIN_TYPE join, ISELECT table_source, string table_alias, string search_condition);

        void JOIN(JOIN_TYPE join, JOIN_HINT join_hint, ISELECT table_source, string table_alias, string search_condition);

        void CrossJoin(ISELECT table_source, string table_alias);

        void ApplyJoin(CROSS_OUTER join, ISELECT right_table_source, string table_alias);
    }
}
