/*
 * Extends a column description with an OLAP type that starts as a new default instance.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.Views
{
    public class SqlColumnWithOlapDataType : SqlColumn
    {
        public OlapElementsDataType OlapType { get; set; } = new OlapElementsDataType();
    }
}
