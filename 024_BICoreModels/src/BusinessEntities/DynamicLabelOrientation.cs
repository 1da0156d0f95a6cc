/*
 * Flex layout direction and content justification for part of a dynamic label, stored as strings
 * such as "column" and "center".
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelOrientation
    {
        public string FlexDirection { get; set; }
        public string JustifyContent { get; set; }
    }
}
