/*
 * Groups measure mapping view models under one data source ID. The entity constructor converts
 * each entry of an OlapMeasureMappings into a MeasureMappingViewModel, keeping the source order,
 * and yields an empty list when there are none. After the parameterless constructor,
 * MeasureMapping is null until assigned.
 */
using System.Collections.Generic;
using ORMModels.DomainModels;

namespace ORMModels.ViewModels
{
    public class MeasureMappingsViewModel
    {
        private string? dataSourceID;
        private List<MeasureMappingViewModel> measureMapping;

        public MeasureMappingsViewModel() { }
        public MeasureMappingsViewModel(OlapMeasureMappings entity)
        {
            this.DataSourceID = entity.DataSourceID;
            this.MeasureMapping = new List<MeasureMappingViewModel>();
            foreach (var item in entity.OlapMeasureMapping)
            {
                MeasureMapping.Add(new MeasureMappingViewModel(item));
            }
        }

        public string? DataSourceID
        {
            get { return dataSourceID; }
            set { dataSourceID = value; }
        }

        public List<MeasureMappingViewModel> MeasureMapping
        {
            get { return measureMapping; }
            set { measureMapping = value; }
        }
    }
}
