/*
 * Wraps a list of measure folder view models. The public field and the property expose the same
 * list, which starts empty.
 */
using System.Collections.Generic;

namespace ORMModels.ViewModels
{
    public class MeasureFoldersByCubeViewModel
    {
        public List<MeasureFolderViewModel> _measureFoldersByCubes = new();

        public List<MeasureFolderViewModel> MeasureFoldersByCubes
        {
            get { return _measureFoldersByCubes; }
            set { _measureFoldersByCubes = value; }
        }
    }
}
