/*
 * Response that lists a process's views. It has no separate success flag: the ViewEntity array
 * itself is the result, and a trace event accompanies it.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadDrataliaViewsByProcessResponse
    {
        public LoadDrataliaViewsByProcessResponse()
        {
        }

        /// <summary>
        /// Stores the array as given, so a null result and an empty array stay distinct.
        /// </summary>
        public LoadDrataliaViewsByProcessResponse(ViewEntity[] loadDrataliaViewsByProcessResult,
            IDrataliaTraceEvent eventEntity)
        {
            LoadDrataliaViewsByProcessResult = loadDrataliaViewsByProcessResult;
            EventEntity = eventEntity;
        }

        public ViewEntity[] LoadDrataliaViewsByProcessResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
