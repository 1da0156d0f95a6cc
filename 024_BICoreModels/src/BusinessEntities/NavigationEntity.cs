/*
 * Extends EntityBase with navigation data: an assembly name, a class name, a key matched by
 * NavigationList's string indexer, a title and a URL.
 */
namespace BICoreModels.BusinessEntities
{
    public class NavigationEntity : EntityBase, BICoreModels.Interfaces.INavigationEntity
    {

        public string AssemblyNavName { get; set; }
        public string ClassNavName { get; set; }
        public string Key { get; set; }
        public string Title { get; set; }
        public string Url { get; set; }
    }
}
