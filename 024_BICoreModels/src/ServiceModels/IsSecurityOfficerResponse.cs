/*
 * Returns two independent flags, security-officer status and whether the user is a domain user,
 * with a trace event. Both default to false with the empty constructor.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class IsSecurityOfficerResponse
    {
        public IsSecurityOfficerResponse() { }

        public IsSecurityOfficerResponse(bool isSecurityOfficerResult, bool isUserDomain, IDrataliaTraceEvent eventEntity)
        {
            IsSecurityOfficerResult = isSecurityOfficerResult;
            IsUserDomain = isUserDomain;
            EventEntity = eventEntity;
        }

        public bool IsSecurityOfficerResult { get; set; }

        public bool IsUserDomain { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
