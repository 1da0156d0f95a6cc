/*
 * Builds a select list from text items. Each Add overload formats one column reference, and
 * Statement joins all items with commas, leaving a trailing space.
 */
#region ========================================================================= USING =====================================
using System.Text;
using BICoreModels.Interfaces;
#endregion

namespace BICoreModels.BusinessEntities
{
    public class SelectListEntity : SqlStatementEntity, ISelectList
    {
        #region ========================================================================= PROPERTIES =====================================
        public override string Statement
        {
            get
            {
                StringBuilder builder = new StringBuilder();
                string items_statement = GetStatement(OrderedItems);
                builder.Append(items_statement);
                return builder.ToString();
            }
            set
            {
            }
        }
        #endregion
        #region ========================================================================= METHODS =====================================

        #region Конструкторы
        public SelectListEntity()
        {
        }
        #endregion

        #region Column list methods
        /// <summary>
        /// ALL gives "*". Any other value adds an empty text item, which still takes a comma slot
        /// in the list.
        /// </summary>
        public void Add(ALLColumn star)
        {
            ItemTextEntity item = new ItemTextEntity(star == ALLColumn.ALL ? "*" : string.Empty);
            Add(item);
        }

        /// <summary>
        /// ALL gives "table.*". Any other value gives "table." with nothing after the dot. A null
        /// or empty table name adds nothing.
        /// </summary>
        public void Add(string table_name, ALLColumn star)
        {
            if (!string.IsNullOrEmpty(table_name))
            {
                ItemTextEntity item = new ItemTextEntity(string.Format("{0}.{1}", table_name, star == ALLColumn.ALL ? "*" : string.Empty));
                Add(item);
            }
        }

        /// <summary>
        /// Both the table and column names are required, or nothing is added. An expression that is
        /// exactly one space counts as absent. Other expressions are appended directly after the
        /// column, so they must carry their own leading space. A null expression formats as empty.
        /// For example, ("t", "c", null, "x") gives "t.c AS x".
        /// </summary>
        public void Add(string table_name, string column_name, string expression, string column_alias)
        {
            if ((!string.IsNullOrEmpty(table_name) && (!string.IsNullOrEmpty(column_name))))
            {
                ItemTextEntity item = new ItemTextEntity(string.Format("{0}.{1}{2}{3}",
                    table_name,
                    column_name,
                    (expression != " " + string.Empty) ? expression : string.Empty,
                    !string.IsNullOrEmpty(column_alias) ? " AS " + column_alias : string.Empty
                    ));
                Add(item);
            }
        }

        /// <summary>
        /// Writes "table.$" followed by the enum value's name. It then adds the expression and
        /// alias under the same rules as the column overload above.
        /// </summary>
        public void Add(string table_name, IDENTITY_ROWGUID id, string expression, string column_alias)
        {
            if (!string.IsNullOrEmpty(table_name))
            {
                ItemTextEntity item = new ItemTextEntity(string.Format("{0}.${1}{2}{3}",
                    table_name,
                    id,
                    (expression != " " + string.Empty) ? expression : string.Empty,
                    !string.IsNullOrEmpty(column_alias) ? " AS " + column_alias : string.Empty
                    ));
                Add(item);
            }
        }
        #endregion
        #endregion
    }
}
