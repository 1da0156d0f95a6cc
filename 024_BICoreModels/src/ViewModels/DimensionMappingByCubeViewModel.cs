/*
 * Holds a cube's dimension mapping in four lists of DimensionMappingListViewModel: mapped
 * dimensions, mapped fields, available dimensions and available fields. Each list starts empty,
 * not null, so callers can add to it at once.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class DimensionMappingByCubeViewModel
    {
        public DimensionMappingByCubeViewModel() { }
        public List<DimensionMappingListViewModel> DimensionsMapped { get; set; } = new List<DimensionMappingListViewModel>();
        public List<DimensionMappingListViewModel> FieldsMapped { get; set; } = new List<DimensionMappingListViewModel>();
        public List<DimensionMappingListViewModel> DimensionsAvailable { get; set; } = new List<DimensionMappingListViewModel>();
        public List<DimensionMappingListViewModel> FieldsAvailable { get; set; } = new List<DimensionMappingListViewModel>();
    }
}
