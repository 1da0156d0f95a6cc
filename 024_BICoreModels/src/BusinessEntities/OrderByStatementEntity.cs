/*
 * Renders an ORDER BY clause on a new line. The items are joined with commas by GetStatement, so
 * "a" and "b DESC" become "ORDER BY a, b DESC " with a trailing space. An empty list gives an
 * empty string.
 */
using System.Text;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class OrderByStatementEntity : SqlStatementEntity, IORDERBY
    {
        public override string Statement
        {
            get
            {
                StringBuilder builder = new StringBuilder();
                var collection = OrderedItems;
                if (collection != null)
                {
                    if (collection.Count > 0)
                    {
                        builder.AppendLine();
                        builder.Append("ORDER BY ");
                        builder.Append(GetStatement(collection));
                    }
                }
                return builder.ToString();
            }
            set
            { }
        }
    }
}
