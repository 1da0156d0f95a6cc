/*
 * Reports a system manager deletion through an authorization flag, the deletion result and the
 * trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SystemManagerDeletionResponse
    {
        #region Constructors (2)

        public SystemManagerDeletionResponse()
        {
        }

        /// <summary>
        /// The second argument, result, goes into GetSystemManagerDeletionResult; because the first
        /// two parameters are both bools, swapping isAuthorized and result compiles without error.
        /// </summary>
        public SystemManagerDeletionResponse(bool isAuthorized, bool result, IDrataliaTraceEvent traceEvent)
        {
            IsAuthorized = isAuthorized;
            GetSystemManagerDeletionResult = result;
            EventEntity = traceEvent;
        }

        #endregion Constructors

        #region Properties (3)

        /// <summary>
        /// Gets or sets the system manager deletion result.
        /// </summary>
        /// <value>
        /// The system manager deletion result.
        /// </value>
        public bool GetSystemManagerDeletionResult { get; set; }

        public bool IsAuthorized { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
