/*
 * Collects the settings of a dynamic label group: title, background, border, three separate
 * orientations for group, column and title, and common switches. Every property starts as a new
 * instance, so a freshly built object can be read one level down without null checks.
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelGroupProperty
    {
        public DynamicTitleProperty Title { get; set; } = new DynamicTitleProperty();
        public DynamicLabelBackgroundProperty Background { get; set; } = new DynamicLabelBackgroundProperty();
        public DynamicLabelBorderProperty Border { get; set; } = new DynamicLabelBorderProperty();
        public DynamicLabelOrientation OrientationGroup { get; set; } = new DynamicLabelOrientation();
        public DynamicLabelOrientation OrientationColumn { get; set; } = new DynamicLabelOrientation();
        public DynamicLabelOrientation OrientationTitle { get; set; } = new DynamicLabelOrientation();
        public DynamicLabelCommonProperty CommonProperty { get; set; } = new DynamicLabelCommonProperty();
    }
}
