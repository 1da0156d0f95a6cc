/*
 * Builds a SELECT list from a star, a table-qualified star, or column and IDENTITY_ROWGUID entries
 * with an expression and an alias.
 */
namespace BICoreModels.Interfaces
{
    public interface ISelectList : IStatement
    {
        void Add(ALLColumn star);
        void Add(string table_name, ALLColumn star);
        void Add(string table_name, string column_name, string expression, string column_alias);
        void Add(string table_name, IDENTITY_ROWGUID id, string expression, string column_alias);
    }
}
