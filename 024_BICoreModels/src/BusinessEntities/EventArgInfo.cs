/*
 * Bundles an entity object with an extra info object, both untyped.
 */
namespace BICoreModels.BusinessEntities
{
    public class EventArgInfo
    {
        public object Entity { get; set; }
        public object Info { get; set; }
    }
}
