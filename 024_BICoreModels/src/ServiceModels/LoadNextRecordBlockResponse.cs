/*
 * Response that holds the next block as an untyped object array, plus a trace event. It has no
 * success flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadNextRecordBlockResponse
    {
        public LoadNextRecordBlockResponse()
        {
        }

        /// <summary>
        /// Stores both arguments as given.
        /// </summary>
        public LoadNextRecordBlockResponse(object[] data, IDrataliaTraceEvent eventEntity)
        {
            Data = data;
            EventEntity = eventEntity;
        }

        public object[] Data { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
