/*
 * Response carrying a success flag and a trace event for an update of a process-parameters page.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class UpdateProcessParametersPageResponse
    {
        /// <summary>
        /// Leaves the flag false and EventEntity null; the other constructor copies both arguments
        /// unchanged.
        /// </summary>
        public UpdateProcessParametersPageResponse()
        {
        }

        public UpdateProcessParametersPageResponse(bool updateProcessParametersPageResult, IDrataliaTraceEvent eventEntity)
        {
            UpdateProcessParametersPageResult = updateProcessParametersPageResult;
            EventEntity = eventEntity;
        }

        public bool UpdateProcessParametersPageResult { get; set; }

        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
