/*
 * Two switches for a dynamic label group: fit to container and reversed data order.
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelCommonProperty
    {
        public bool FitToContainer { get; set; }
        public bool ReverseData { get; set; }
    }
}
