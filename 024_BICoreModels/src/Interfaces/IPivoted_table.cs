/*
 * A pivoted table: a table source, its IPivot_clause and the alias for the result.
 */
namespace BICoreModels.Interfaces
{

    public interface IPivoted_table : IStatement
    {
        string Table_source { get; set; }

        IPivot_clause Pivot_clause { get; set; }

        string Table_alias { get; set; }
    }
}
