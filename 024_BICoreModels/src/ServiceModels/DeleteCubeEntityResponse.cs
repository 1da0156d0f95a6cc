/*
 * Holds the cube deletion result flag and its trace event, set through the two-argument
 * constructor or through the setters.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class DeleteCubeEntityResponse
    {
        public DeleteCubeEntityResponse()
        { 
        
        }

        public DeleteCubeEntityResponse(bool deleteCubeEntityResult, IDrataliaTraceEvent eventEntity)
        {
            DeleteCubeEntityResult = deleteCubeEntityResult;
            EventEntity = eventEntity;
        }

        public bool DeleteCubeEntityResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
