/*
 * A PIVOT clause: aggregate function, value column, pivot column and column list, settable one by
 * one or together through Set, whose params argument takes the columns inline.
 */
namespace BICoreModels.Interfaces
{

    public interface IPivot_clause : IStatement
    {
        string Aggregate_function { get; set; }

        string Value_column { get; set; }

        string Pivot_column { get; set; }

        string[] Column_list { get; set; }

        void Set(string aggregate_function, string value_column, string pivot_column, params string[] column_list);
    }
}
