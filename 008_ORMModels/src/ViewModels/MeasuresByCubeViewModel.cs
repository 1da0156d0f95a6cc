/*
 * Wraps a MeasureViewModel list that starts empty, so items can be added without assigning the
 * property first.
 */
using System.Collections.Generic;

namespace ORMModels.ViewModels
{
    public class MeasuresByCubeViewModel
    {
        public List<MeasureViewModel> MeasuresByCube { get => measuresByCube; set => measuresByCube = value; }

        List<MeasureViewModel> measuresByCube = new List<MeasureViewModel>();
        public MeasuresByCubeViewModel() { }

    }
}
