/*
 * Response for a plain data load: a success flag, the data as an untyped object array, and a trace
 * event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadDataResponse
    {
        public LoadDataResponse()
        {
        }

        /// <summary>
        /// Stores the array by reference without copying it.
        /// </summary>
        public LoadDataResponse(bool loadDataResult, object[] data, IDrataliaTraceEvent eventEntity)
        {
            LoadDataResult = loadDataResult;
            Data = data;
            EventEntity = eventEntity;
        }

        public bool LoadDataResult { get; set; }
        public object[] Data { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
