/*
 * Pairs a table name and alias with a list of field names. Fields starts as an empty list
 * whichever constructor is used, so callers can add to it directly.
 */
#region

using System.Collections.Generic;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessTableWithFields
    {
        public ProcessTableWithFields()
        {
        }

        public ProcessTableWithFields(string tableName, string tableAlias)
        {
            TableName = tableName;
            TableAlias = tableAlias;
        }

        public string TableName { get; set; }
        public string TableAlias { get; set; }
        public List<string> Fields { get; set; } = new List<string>();
    }
}
