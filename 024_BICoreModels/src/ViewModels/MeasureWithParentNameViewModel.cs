/*
 * A measure along with its parent's ID and name, filled by copying from a
 * MeasureWithParentNameView.
 */
using BICoreModels.Views;

namespace BICoreModels.ViewModels
{
    public class MeasureWithParentNameViewModel
    {
        public MeasureWithParentNameViewModel() { }

        /// <summary>
        /// Copies the eight fields one to one. A null view throws when ID is read.
        /// </summary>
        public MeasureWithParentNameViewModel(MeasureWithParentNameView view)
        {
            ID = view.ID;
            Description = view.Description;
            FieldKey = view.FieldKey;
            DataType = view.DataType;
            Precision = view.Precision;
            Scale = view.Scale;
            ParentId = view.ParentId;
            ParentName = view.ParentName;
        }
        public string ID { get; set; }
        public string Description { get; set; }
        public string FieldKey { get; set; }
        public string DataType { get; set; }
        /// <summary>
        /// Precision and Scale are non-nullable ints and default to 0.
        /// </summary>
        public int Precision { get; set; }
        public int Scale { get; set; }
        public string ParentId { get; set; }
        public string ParentName { get; set; }
    }
}
