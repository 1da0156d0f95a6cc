/*
 * Reports a password reset-and-send call: its result flag, whether the user is flagged as a
 * directory user, and the trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class ResetAndSendPasswordResponse
    {
        #region Constructors (2)

        public ResetAndSendPasswordResponse()
        {
        }

        /// <summary>
        /// Both flags are positional bools, so swapping the first two arguments still compiles; the
        /// result comes first and IsActiveDirectoryUser second.
        /// </summary>
        public ResetAndSendPasswordResponse(bool resetAndSendPasswordResult, bool isActiveDirectoryUser, IDrataliaTraceEvent eventEntity)
        {
            ResetAndSendPasswordResult = resetAndSendPasswordResult;
            IsActiveDirectoryUser = isActiveDirectoryUser;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (3)

        public bool ResetAndSendPasswordResult { get; set; }

        public bool IsActiveDirectoryUser { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
