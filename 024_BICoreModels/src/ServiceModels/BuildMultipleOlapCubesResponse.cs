/*
 * Returns the overall result of a multi-cube build, together with a trace event and an array of
 * result view models.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class BuildMultipleOlapCubesResponse
    {
        public BuildMultipleOlapCubesResponse()
        {
        
        }

        /// <summary>
        /// Takes the overall flag, the trace event and the result array in that order, and assigns
        /// them without copying the array.
        /// </summary>
        public BuildMultipleOlapCubesResponse(bool buildMultipleOlapCubesResult, 
                                              IDrataliaTraceEvent eventEntity,
                                              OlapBuildCubeResultViewModel[] buildResults)
        {
            BuildMultipleOlapCubesResult = buildMultipleOlapCubesResult;
            EventEntity = eventEntity;
            BuildResults = buildResults;
        }

        public bool BuildMultipleOlapCubesResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        public OlapBuildCubeResultViewModel[] BuildResults { get; set; }
    }
}
