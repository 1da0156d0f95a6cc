/*
 * Returns the password-change result flag, an Error string and a trace event. Error is a separate
 * field, so the outcome flag and a message travel together in one object.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class ChangePasswordResponse
    {
        public ChangePasswordResponse() 
        { 
        
        }

        public ChangePasswordResponse(bool changePasswordResult, string error, IDrataliaTraceEvent eventEntity)
        {
            ChangePasswordResult = changePasswordResult;
            Error = error;
            EventEntity = eventEntity;
        }

        public bool ChangePasswordResult { get; set; }

        public string Error { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
