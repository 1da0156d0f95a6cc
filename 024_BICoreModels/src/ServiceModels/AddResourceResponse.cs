/*
 * Response for adding a resource: a success flag, the added resource typed as object, and a trace
 * event. The parameterless constructor leaves the flag false and both references null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class AddResourceResponse
    {
        public AddResourceResponse()
        {
        }

        public AddResourceResponse(bool addResourceResult, object addedResource, IDrataliaTraceEvent eventEntity)
        {
            AddResourceResult = addResourceResult;
            AddedResource = addedResource;
            EventEntity = eventEntity;
        }

        public bool AddResourceResult { get; set; }

        public object AddedResource { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
