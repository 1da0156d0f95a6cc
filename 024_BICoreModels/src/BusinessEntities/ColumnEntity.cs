/*
 * Pairs a column name with a string value; both are set by the constructor and stay writable
 * afterwards.
 */
namespace BICoreModels.BusinessEntities
{
    public class ColumnEntity
    {
        public ColumnEntity(string name, string value)
        {
            Name = name;
            Value = value;
        }
        public string Name { get; set;}
        public string Value { get; set; }
    }
}
