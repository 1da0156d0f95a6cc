/*
 * Gives the authorization answer and a trace event, plus a separate result flag.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.Interfaces;

    public class IsUserAuthorizedForEnvironmentResponse
    {
        public IsUserAuthorizedForEnvironmentResponse() { }

        public IsUserAuthorizedForEnvironmentResponse(bool isAuthorized, IDrataliaTraceEvent eventEntity)
        {
            IsAuthorized = isAuthorized;
            EventEntity = eventEntity;
        }

        public bool IsAuthorized { get; set; }

        /// <summary>
        /// The constructor sets only IsAuthorized, so this flag stays false unless set separately,
        /// and the two can differ.
        /// </summary>
        public bool IsUserAuthorizedForEnvironmentResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
