/*
 * Returns whether loading all cubes for a job succeeded, with a trace event; the BusinessEntities
 * using is not needed by its members.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadAllCubeByJobIDResponse
    {
        public LoadAllCubeByJobIDResponse() { }
        public LoadAllCubeByJobIDResponse(bool loadAllCubeByJobIDResult, IDrataliaTraceEvent eventEntity)
        {
            LoadAllCubeByJobIDResult = loadAllCubeByJobIDResult;
            EventEntity = eventEntity;
        }

        public bool LoadAllCubeByJobIDResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
