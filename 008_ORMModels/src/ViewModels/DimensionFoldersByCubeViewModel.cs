/*
 * Wraps a list of dimension folder view models. The public field and the property expose the same
 * list, which starts empty.
 */
using System.Collections.Generic;

namespace ORMModels.ViewModels
{
    public class DimensionFoldersByCubeViewModel
    {
        public List<DimensionFolderViewModel> _dimensionFolderByCubes = new();

        public List<DimensionFolderViewModel> DimensionFolderByCubes
        {
            get { return _dimensionFolderByCubes; }
            set { _dimensionFolderByCubes = value; }
        }
    }
}
