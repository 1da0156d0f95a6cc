/*
 * Renders a WHERE clause on a new line. The items are joined with commas through GetStatement, so
 * a condition made of several items reads as a comma-separated list. A single item "x = 1" gives
 * "WHERE x = 1 ". An empty list gives an empty string, and the setter is ignored.
 */
#region ========================================================================= USING =====================================
using System.Collections.Generic;
using System.Text;
using BICoreModels.Interfaces;
#endregion

namespace BICoreModels.BusinessEntities
{
    public class WhereStatementEntity : SqlStatementEntity, IWHERE
    {
        #region ========================================================================= PROPERTIES =====================================

        public override string Statement
        {
            get
            {
                StringBuilder builder = new StringBuilder();
                List<IStatement> items = OrderedItems;
                if (items != null)
                {
                    if (items.Count > 0)
                    {
                        builder.AppendLine();
                        builder.Append("WHERE ");
                        builder.Append(GetStatement(items));
                    }
                }
                return builder.ToString();
            }
            set 
            {}
        }
        #endregion
    }
}
