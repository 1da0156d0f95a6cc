/*
 * Holds a cube's measure mapping in four lists: mapped measures, mapped fields, available measures
 * and available fields. Each list starts empty, not null.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class MeasureMappingByCubeViewModel
    {
        public MeasureMappingByCubeViewModel() { }
        public List<MeasureMappingListViewModel> MeasuresMapped { get; set; } = new List<MeasureMappingListViewModel>();
        public List<MeasureMappingListViewModel> FieldsMapped { get; set; } = new List<MeasureMappingListViewModel>();
        public List<MeasureMappingListViewModel> MeasuresAvailable { get; set; } = new List<MeasureMappingListViewModel>();
        public List<MeasureMappingListViewModel> FieldsAvailable { get; set; } = new List<MeasureMappingListViewModel>();
    }
}
