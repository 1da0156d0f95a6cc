/*
 * Wraps a list of measures with parent names for a quick preview; it starts empty.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class MeasuresQuickPreviewViewModel
    {
        public MeasuresQuickPreviewViewModel() { }
        public List<MeasureWithParentNameViewModel> MeasuresQuickPreview { get; set; } = new List<MeasureWithParentNameViewModel>();
    }
}
