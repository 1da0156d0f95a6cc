/*
 * Adds a named common table expression built from a SELECT, with optional column names.
 */
namespace BICoreModels.Interfaces
{
    public interface IWITH_CTE : IStatement
    {
        void Add(
            string expression_name,
            ISELECT cteQueryDefinition,
            params string[] column_name);
    }
}
