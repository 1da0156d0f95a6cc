/*
 * Stores a sub-group's ID, Description and Order; the copy constructor lifts those three values
 * from any IDimMeasSubGroup into a new concrete instance.
 */
using BICoreModels.Interfaces;


namespace BICoreModels.BusinessEntities
{
    public class DimMeasSubGroupEntity : IDimMeasSubGroup
    {
        public string ID { get; set; }
        public string Description { get; set; }

        public int Order { get; set; }

        public DimMeasSubGroupEntity()
        {
        }

        public DimMeasSubGroupEntity(IDimMeasSubGroup e)
        {
            this.ID = e.ID;
            this.Description = e.Description;
            this.Order = e.Order;
        }
    }
}
