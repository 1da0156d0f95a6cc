/*
 * Renders a WITH clause for common table expressions. Each Add call builds one entry from a name,
 * its column names, " AS " and the query. Statement puts "WITH " in front of all entries joined
 * with commas, and gives an empty string when there are no entries.
 */
#region ========================================================================= USING =====================================
using System.Text;
using BICoreModels.Interfaces;
#endregion

namespace BICoreModels.BusinessEntities
{
    public class WithCteEntity : SqlStatementEntity, IWITH_CTE
    {
        #region ========================================================================= PROPERTIES =====================================

        public override string Statement
        {
            get
            {
                StringBuilder builder = new StringBuilder();
                string items_statement = GetStatement(OrderedItems);
                if (!string.IsNullOrEmpty(items_statement))
                {
                    builder.AppendFormat("WITH {0}", items_statement);
                }
                return builder.ToString();
            }
            set { }
        }
        #endregion
        #region ========================================================================= METHODS =====================================

        #region Конструкторы
        public WithCteEntity()
        {
        }
        #endregion

        #region Добавление выражений

        /// <summary>
        /// An empty name adds nothing. cteQueryDefinition must not be null, because its Statement
        /// is read. The column names are joined by GetStatement into a form like "c1, c2 " and
        /// stored as they are, with no brackets added around them.
        /// </summary>
        public void Add(string expressionName, ISELECT cteQueryDefinition, params string[] columnName)
        {
            if (!string.IsNullOrEmpty(expressionName))
            {
                string calumn_name = GetStatement(columnName);
                var sb = new StringBuilder();
                sb.Append('(');
                sb.AppendLine();
                sb.Append(cteQueryDefinition.Statement);
                sb.AppendLine();
                sb.Append(')');

                ItemTextEntity txt_expression = new ItemTextEntity(expressionName);
                ItemTextEntity txt_column = new ItemTextEntity(calumn_name);
                ItemTextEntity txt_middle = new ItemTextEntity(" AS ");
                ItemStatementEntity sublist = new ItemStatementEntity();

                // Name, columns, " AS " and the query are grouped into one item, so each CTE
                // counts as a single entry when Statement joins entries with commas.
                sublist.Add(txt_expression, txt_column, txt_middle, cteQueryDefinition);
                Add(sublist);
            }
        }
        #endregion
        #endregion
    }
}
