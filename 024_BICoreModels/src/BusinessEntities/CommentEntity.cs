/*
 * Holds the comment text attached to a column, identified by table and column name.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class CommentEntity : IComment
    {
        public string TableName { get; set; }
        public string ColumnName { get; set; }
        public string Comments { get; set; }
    }
}
