/*
 * Holds a single alignment value for a dynamic label, kept as free text.
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelAlignment
    {
        public string JustifyContent { get; set; }
    }
}
