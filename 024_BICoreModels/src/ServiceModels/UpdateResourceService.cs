/*
 * Request and response shapes for updating a resource of any type: the request carries the login
 * token, the resource as an untyped object and its type name, and the response returns a result
 * flag, the updated object and a trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class UpdateResourceRequest
    {
        public UpdateResourceRequest()
        {

        }

        public UpdateResourceRequest(string loginToken, object resource, string resourceTypeName)
        {
            LoginToken = loginToken;
            Resource = resource;
            ResourceTypeName = resourceTypeName;
        }

        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public object Resource { get; set; }
        /// <summary>
        /// Kept separately from Resource; nothing in this class checks that it matches Resource's
        /// runtime type.
        /// </summary>
        public string ResourceTypeName { get; set; }
    }

    public class UpdateResourceResponse
    {
        public UpdateResourceResponse()
        {

        }

        public UpdateResourceResponse(bool updateResourceResult, object updatedResource, IDrataliaTraceEvent eventEntity)
        {
            UpdateResourceResult = updateResourceResult;
            UpdatedResource = updatedResource;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool UpdateResourceResult { get; set; }
        public object UpdatedResource { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
