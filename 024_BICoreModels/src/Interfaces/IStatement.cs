/*
 * Common shape for SQL statement parts: raw and processed text, an alias-to-table map, a select
 * list, enabled and visible flags, and an ordered list of child statements. Add and AddExpression
 * take one statement or many, and Add also takes strings.
 */
using System.Collections.Generic;

namespace BICoreModels.Interfaces
{
    public interface IStatement
    {
        string Statement { get; set; }
        Dictionary<string, string> MappingAliasTableDictionary { get; set; }
        string SqlSelectList { get; set; }
        string ProcessedCommandText { get; set; }

        bool Enabled { get; set; }
        bool Visible { get; set; }

        List<IStatement> OrderedItems { get; set; }
        void Add(IStatement statement);
        void Add(params IStatement[] statementList);
        void Add(string statement);
        void Add(params string[] expression);

        void AddExpression(IStatement statement);
        void AddExpression(params IStatement[] statement);
    }
}
