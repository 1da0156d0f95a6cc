using System.Collections.Generic;
using ORMModels.DomainModels;

namespace ORMModels.ViewModels
{
    public class DimensionsByFolderViewModel
    {
        private List<DimensionViewModel> dimensionsByFolder = new List<DimensionViewModel>();
        public List<DimensionViewModel> DimensionsByFolder
        {
            get { return dimensionsByFolder; }
            set { dimensionsByFolder = value; }
        }
    }
}
