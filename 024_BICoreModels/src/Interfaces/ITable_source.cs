/*
 * Extends the joined-table and statement contracts with ways to add a table source: a table or
 * view with hints, an aliased derived SELECT with column aliases, or a table with a sample clause
 * given as an object or as text.
 */
namespace BICoreModels.Interfaces
{
    public interface ITable_source : IJoined_Table, IStatement
    {
        /// <summary>
        /// new marks these overloads as hiding Add members with the same signature in the base
        /// interfaces.
        /// </summary>
        new void Add(string table_or_view_name, params string[] table_hintList);
        new void Add(string table_or_view_name, string table_alias, params string[] table_hintList);
        new void Add(ISELECT derived_table, string table_alias, params string[] column_aliasList);

        void Add(string table_or_view_name, string table_alias, ITableSample tablesample_clause, params string[] table_hintList);
        void Add(string table_or_view_name, string table_alias, string tablesample_clause, params string[] table_hintList);


        IPivoted_table Pivoted_table { get; set; }


        /// <summary>
        /// Supplies an ITableSample that can be passed to the sample overload above.
        /// </summary>
        ITableSample CreateTableSample();
    }
}
