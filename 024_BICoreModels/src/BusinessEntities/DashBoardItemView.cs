/*
 * Describes one control on a dashboard: its control type, content state, header text, image
 * source, and view and process IDs.
 */
namespace BICoreModels.BusinessEntities
{
    public class DashBoardItemView
    {
        public DashBoardControlType DashBoardItemType { get; set; }
        public ContentState ViewState { get; set; }
        public string HeaderText { get; set; }
        public string ImageSource { get; set; }
        public string ViewID { get; set; }
        public string ProcessID { get; set; }
    }
}
