/*
 * Wraps a MeasureViewModel list that starts empty, so items can be added without first assigning
 * MeasursByFolder.
 */
using System.Collections.Generic;

namespace ORMModels.ViewModels
{
    public class MeasuresByFolderViewModel
    {
        public List<MeasureViewModel> MeasursByFolder { get => measursByFolder; set => measursByFolder = value; }

        List<MeasureViewModel> measursByFolder = new List<MeasureViewModel>();
 
        public MeasuresByFolderViewModel() { }
    }
}
