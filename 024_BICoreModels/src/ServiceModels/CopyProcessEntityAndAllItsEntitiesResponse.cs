/*
 * Returns the copy result flag, an array of command center entities in ListEntity, and the trace
 * event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class CopyProcessEntityAndAllItsEntitiesResponse
    {
        public CopyProcessEntityAndAllItsEntitiesResponse()
        {
        
        }

        /// <summary>
        /// Assigns the three arguments in order without copying the array. With the empty
        /// constructor, ListEntity stays null rather than holding an empty array.
        /// </summary>
        public CopyProcessEntityAndAllItsEntitiesResponse(bool copyProcessEntityAndAllItsEntitiesResult, CommandCenterEntity[] listEntity, IDrataliaTraceEvent eventEntity)
        {
            CopyProcessEntityAndAllItsEntitiesResult = copyProcessEntityAndAllItsEntitiesResult;
            ListEntity = listEntity;
            EventEntity = eventEntity;
        }

        public bool CopyProcessEntityAndAllItsEntitiesResult { get; set; }

        public CommandCenterEntity[] ListEntity { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
