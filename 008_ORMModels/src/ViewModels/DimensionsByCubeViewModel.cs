using System.Collections.Generic;
using ORMModels.DomainModels;

namespace ORMModels.ViewModels
{
    public class DimensionsByCubeViewModel
    {
        private List<DimensionViewModel> dimensionsByCube = new List<DimensionViewModel>();
        public List<DimensionViewModel> DimensionsByCube
        {
            get { return dimensionsByCube; }
            set { dimensionsByCube = value; }
        }
    }
   
}
