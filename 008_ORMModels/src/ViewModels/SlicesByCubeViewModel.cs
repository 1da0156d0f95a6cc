/*
 * Wraps a SliceViewModel list that starts empty, so slices can be added without assigning the
 * property first.
 */
using System.Collections.Generic;

namespace ORMModels.ViewModels
{
    public class SlicesByCubeViewModel
    {
        public List<SliceViewModel> SlicesByCube { get => slicesByCube; set => slicesByCube = value; }

        List<SliceViewModel> slicesByCube = new List<SliceViewModel>();

        public SlicesByCubeViewModel()
        {
        }
    }
}
