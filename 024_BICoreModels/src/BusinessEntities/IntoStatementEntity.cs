/*
 * Renders an INTO clause on a new line. The items are joined with spaces, and an empty or null
 * list gives an empty string. The setter discards any value.
 */
using System.Collections.Generic;
using System.Text;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class IntoStatementEntity : SqlStatementEntity, IINTO
    {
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
                        builder.Append("INTO ");
                        builder.Append(GetContent(items));
                    }
                }
                return builder.ToString();
            }
            set { }
        }
    }
}
