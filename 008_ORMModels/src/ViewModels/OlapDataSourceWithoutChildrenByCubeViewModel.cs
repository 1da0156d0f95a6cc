/*
 * Holds a list of data source view models that carry no tables, joins or fields. The list starts
 * empty, so entries can be added without creating it first.
 */
using System.Collections.Generic;
using ORMModels.DomainModels;

namespace ORMModels.ViewModels
{    
    public class OlapDataSourceWithoutChildrenByCubeViewModel
    {        
        private List<OlapDataSourceWithoutChildrenViewModel> olapDataSources = new List<OlapDataSourceWithoutChildrenViewModel>();
        public List<OlapDataSourceWithoutChildrenViewModel> OlapDataSources
        {
            get { return olapDataSources; }
            set { olapDataSources = value; }
        }
    }
}
