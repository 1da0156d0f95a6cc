/*
 * Links an OLAP data source id to a central point id and data source, with flags, where
 * IsDataSourceDefined defaults to true.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.Views
{
    public class MappingOlapDataSourceAndCentralPointDataSource
    {
        public string OlapDataSourceID { get; set; }

        public string CentralPointID { get; set; }

        public IDataSource CentralPointDataSource { get; set; }

        public bool IsDynamicData { get;set; }

        public bool IsDataSourceDefined { get; set; } = true;

        public bool IsActive { get; set; }
    }
}
