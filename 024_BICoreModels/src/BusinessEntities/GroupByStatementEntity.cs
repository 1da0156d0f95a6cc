/*
 * Renders a GROUP BY clause from the items collected in the base class. ALL and WITH are optional
 * modifiers, and when set their enum names are written into the text. The clause is built again on
 * each read, so the setter has no effect.
 */
#region ========================================================================= USING =====================================
using System.Text;
using BICoreModels.Interfaces;
#endregion

namespace BICoreModels.BusinessEntities
{
    public class GroupByStatementEntity : SqlStatementEntity, IGROUPBY
    {
        #region ========================================================================= PROPERTIES =====================================

        public override string Statement
        {
            get
            {
                StringBuilder builder = new StringBuilder();
                string items_statement = GetStatement(OrderedItems);
                // No items means an empty string, so the enclosing SELECT skips this clause. For
                // items "a" and "b" with With set to ROLLUP, the text is a new line, then "GROUP
                // BY a, b WITH ROLLUP". The space before WITH comes from the trailing space
                // GetStatement leaves.
                if (!string.IsNullOrEmpty(items_statement))
                {
                    builder.AppendLine();
                    builder.Append("GROUP BY ");
                    string result = string.Format("{0}{1}{2}",
                        ((All != ALL.NONE) ? All.ToString() + " " : string.Empty),
                        items_statement.ToString(),
                        ((With != WITH.NONE) ? "WITH " + With.ToString() : string.Empty)
                        );
                    builder.Append(result);
                }
                return builder.ToString();
            }
            set { }
        }
        public ALL All { get; set; } = ALL.NONE;
        public WITH With { get; set; } = WITH.NONE;
        #endregion
    }
}
