/*
 * The outcome of a cube build: the cube description, error texts and a trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ViewModels
{
    public class OlapBuildCubeResultViewModel
    {
        public OlapBuildCubeResultViewModel()
        {

        }

        /// <summary>
        /// Sets only the description and event. Both error messages stay null until a caller fills
        /// them.
        /// </summary>
        public OlapBuildCubeResultViewModel(string description, IDrataliaTraceEvent eventEntity)
        {
            CubeDescription = description;
            EventEntity = eventEntity;
        }

        public string CubeDescription { get; set; }
        public string ErrorMessage { get; set; }
        public string AdvancedErrorMessage { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
