/*
 * Describes one report section. A ContentType enum sits beside ContentView, which may hold any
 * IViewElement, such as a WorksheetViewEntity or a CustomTotalViewEntity.
 */
namespace BICoreModels.BusinessEntities
{
    public class SectionEntity
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public int TopMargin { get; set; }
        public bool IsMasterSection { get; set; }
        public ContentType ContentType { get; set; }
        public IViewElement ContentView { get; set; }

        public SectionEntity()
        {
        }
    }
}
