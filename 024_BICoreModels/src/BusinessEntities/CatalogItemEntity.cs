/*
 * Adds a boolean status to the ID and description inherited from EntityBase.
 */
namespace BICoreModels.BusinessEntities
{
    public class CatalogItemEntity: BusinessEntities.EntityBase, BICoreModels.Interfaces.ICatalogItem
    {
        public bool Status { get; set; }
    }
}
