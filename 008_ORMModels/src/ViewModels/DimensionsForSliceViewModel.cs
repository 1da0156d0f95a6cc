/*
 * Holds one dimension's id, description and order for slice editing. It can be filled from a
 * CubeDimensionForSlice domain entity or from a RawDimensionView. Only the view path supplies
 * Description, so instances built from the domain entity have a null description.
 */
namespace ORMModels.ViewModels
{
    public class DimensionsForSliceViewModel
    {
        string dimensionID;
        string description;
        /// <summary>
        /// This is a plain int. It stays 0 when the empty constructor is used, and nothing here
        /// checks it against other dimensions' orders.
        /// </summary>
        int dimensionOrder;

        public string DimensionID
        {
            get
            {
                return dimensionID;
            }

            set
            {
                dimensionID = value;
            }
        }

        public string Description
        {
            get
            {
                return description;
            }

            set
            {
                description = value;
            }
        }

        public int DimensionOrder
        {
            get
            {
                return dimensionOrder;
            }

            set
            {
                dimensionOrder = value;
            }
        }

        public DimensionsForSliceViewModel()
        { }
        
        /// <summary>
        /// Takes DimensionID and DimensionOrder from the domain entity. Description is not copied
        /// and stays null.
        /// </summary>
        public DimensionsForSliceViewModel(DomainModels.CubeDimensionForSlice entity)
        {
            DimensionID = entity.DimensionID;
            DimensionOrder = entity.DimensionOrder;
        }
        
        /// <summary>
        /// The view's ID becomes DimensionID, and its Description and DimensionOrder are copied as
        /// well.
        /// </summary>
        public DimensionsForSliceViewModel(Views.RawDimensionView entity)
        {
            DimensionID = entity.ID; 
            Description = entity.Description;
            DimensionOrder = entity.DimensionOrder;
        }
    }
}
