namespace BICoreModels.Views
{
    /// <summary>
    /// A measure with the name of the cube it belongs to.
    /// </summary>
    public class MeasureWithParentNameView
    {
        public string ID { get; set; }
        public string Description { get; set; }
        public string FieldKey { get; set; }
        public string DataType { get; set; }
        public int Precision { get; set; }
        public int Scale { get; set; }
        public string ParentId { get; set; }
        public string ParentName { get; set; }
    }
}
