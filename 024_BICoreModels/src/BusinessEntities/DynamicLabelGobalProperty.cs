/*
 * Wraps the group settings of a dynamic label. Group starts as a new instance rather than null.
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelGobalProperty
    {
        public DynamicLabelGroupProperty Group { get; set; } = new();
    }
}
