/*
 * A select option: a code with its display description.
 */
namespace BICoreModels.BusinessEntities
{
    public class SelectOptionEntity
    {
        public string Code { get; set; }
        public string Description { get; set; }

        public SelectOptionEntity() { }
    }
}
