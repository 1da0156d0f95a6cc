namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A colour of a text format.
    /// </summary>
    public class RGBColor
    {
    }
}
