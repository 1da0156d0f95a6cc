/*
 * Renders a HAVING clause. The items are joined with single spaces rather than commas, so a
 * condition can be built from separate pieces such as "x", ">", "1". The text is rebuilt on each
 * read, and assignments are ignored.
 */
using System.Collections.Generic;
using System.Text;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class HavingStatementEntity : SqlStatementEntity, IHAVING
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
                        builder.Append("HAVING ");
                        builder.Append(GetContent(items));
                    }
                }
                return builder.ToString();
            }
            set 
            {}
        }
    }
}
