/*
 * Response for a slice load. It carries only a success flag and a trace event, with no data.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadDataForSliceResponse
    {
        public LoadDataForSliceResponse()
        {
        }

        public LoadDataForSliceResponse(bool loadDataForSliceResult, IDrataliaTraceEvent eventEntity)
        {
            LoadDataForSliceResult = loadDataForSliceResult;
            EventEntity = eventEntity;
        }

        public bool LoadDataForSliceResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
