/*
 * Checks two pieces of SQL building in BICoreModels: the order in which process joins are emitted,
 * and the select and group by lists when GroupBySelection is 1.
 */
using System.Collections.Generic;
using System.Linq;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using Xunit;

namespace Excel.GartaZo.Tests
{
    /// <summary>
    /// The SQL text that the BICoreModels entities build from a process, without the server
    /// stand-in.
    /// </summary>
    public class SqlTextTests
    {
        [Fact]
        public void JoinsReachedFromSeveralAliasesAreOrderedOnce()
        {
            // Each join takes its alias as table name and joins on field K from each listed alias.
            ProcessJoin Join(string alias, params string[] fromAliases) => new ProcessJoin
            {
                JoinTableName = alias,
                JoinTableAlias = alias,
                JoinLines = fromAliases.Select(f => new ProcessJoinLine { FromTableAlias = f, FromField = "K", ToTableAlias = alias, ToField = "K" }).ToList(),
            };
            var joins = new List<ProcessJoin> { Join("A", "F"), Join("B", "F"), Join("C", "A", "B") };
            var ordered = new List<ProcessJoin>();

            // Starting from the fact alias F, A is placed first, then C, which A reaches, then B.
            // C is not repeated when B is visited, though B reaches it too.
            new BIProcess().ReorderProcessJoinsRecursive(joins, ordered, "F");

            Assert.Equal(new[] { "A", "C", "B" }, ordered.Select(j => j.JoinTableAlias));
        }

        [Fact]
        public void GroupByListsTheSelectedFieldsQuotedAsInTheSelectList()
        {
            var process = new ProcessEntity
            {
                FactTableName = "SALES",
                FactTableAlias = "S",
                GroupBySelection = 1,
                Tables = new List<IProcessTable> { new ProcessTableEntity { TableName = "SALES", TableAlias = "S" } },
                Fields = new List<IProcessField>
                {
                    new ProcessFieldEntity { TableAlias = "S", FieldName = "Product" },
                    new ProcessFieldEntity { TableAlias = "*SERVER", FieldName = "Now" },
                },
                Joins = new List<IProcessJoin>(),
            };

            // The *SERVER field is left out of both lists. where 1=2 matches no row, so this
            // statement yields only the column shape.
            Assert.Equal("select [S].[Product] from @LIB_[SALES] [S] where 1=2 group by [S].[Product]",
                process.GetSqlStatement(DataSourceType.SQLSERVER, FieldDelimiter.Brackets));
        }
    }
}
