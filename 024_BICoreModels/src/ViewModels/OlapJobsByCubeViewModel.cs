/*
 * Holds the jobs of a cube as a list that starts empty.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class OlapJobsByCubeViewModel
    {
        public List<OlapJobViewModel> OlapJobsByCube { get; set; } = new List<OlapJobViewModel>();
    }
}
