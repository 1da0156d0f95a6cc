/*
 * Returns a URL string with a trace event and a success flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetDatasyncURLResponse
    {
        public GetDatasyncURLResponse()
        {

        }

        /// <summary>
        /// Arguments run url, event, flag, while the properties list the flag before the event;
        /// callers must match the constructor order, not the property order.
        /// </summary>
        public GetDatasyncURLResponse(string url, 
            IDrataliaTraceEvent eventEntity, 
            bool getDatasyncURLResult
            )
        {
            URL = url;
            EventEntity = eventEntity;
            GetDatasyncURLResult = getDatasyncURLResult;
        }

        public string URL { get; set; }
        public bool GetDatasyncURLResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
