/*
 * Returns whether the password check passed, together with its trace event. The empty constructor
 * leaves the flag false and the event null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class CheckPasswordResponse
    {
        public CheckPasswordResponse()
        {
        
        }

        public CheckPasswordResponse(bool checkPasswordResult, IDrataliaTraceEvent eventEntity)
        {
            CheckPasswordResult = checkPasswordResult;
            EventEntity = eventEntity;
        }

        public bool CheckPasswordResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
