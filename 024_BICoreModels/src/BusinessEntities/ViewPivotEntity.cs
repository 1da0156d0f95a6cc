namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A pivot of a view on one field.
    /// </summary>
    public class ViewPivotEntity
    {
        public string FieldKey { get; set; }
    }
}
