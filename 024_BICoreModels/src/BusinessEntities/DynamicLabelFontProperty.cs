namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The font of a dynamic label part.
    /// </summary>
    public class DynamicLabelFontProperty
    {
    }
}
