/*
 * A folder view model that adds a list of child identifiers to the shared folder fields. The list
 * is copied from a CubeDimensionFolder's Children, and QtyDimensions reports how many there are.
 */
using ORMModels.DomainModels;
using System.Collections.Generic;
using System.Linq;

namespace ORMModels.ViewModels
{
    public class DimensionFolderViewModel : OlapFolderViewModel
    {
        private List<string> children = new List<string>();

        public List<string> Children
        {
            get { return children; }
            set { children = value; }
        }
        public int QtyDimensions
        {
            get
            {
                return Children.Count();

            }
            // Anything assigned here is discarded, because the getter always recounts Children.
            set { }
        }
        public DimensionFolderViewModel()
        {
        }
        public DimensionFolderViewModel(CubeDimensionFolder entity) : base(entity)
        {
            // ToList builds a new list, so later changes to the entity's Children do not show up
            // here.
            Children = entity.Children.ToList();
        }
    }
}
