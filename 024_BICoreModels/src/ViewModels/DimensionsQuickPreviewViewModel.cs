/*
 * Wraps a list of dimensions with parent names for a quick preview. The list starts empty.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class DimensionsQuickPreviewViewModel
    {
        public DimensionsQuickPreviewViewModel() { }
        public List<DimensionWithParentNameViewModel> DimensionsQuickPreview { get; set; } = new List<DimensionWithParentNameViewModel>();
    }
}
