/*
 * Returns the resolved restrictions as a flat string array, together with a success flag and a
 * trace event. GetViewRestrictionsResponse, by contrast, groups restrictions in a dictionary of
 * string lists.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetViewRestrictionsResolvedResponse
    {
        public GetViewRestrictionsResolvedResponse()
        {

        }

        public GetViewRestrictionsResolvedResponse(bool getViewRestrictionsResolvedResult, string[] restrictionsResolved, IDrataliaTraceEvent eventEntity)
        {
            GetViewRestrictionsResolvedResult = getViewRestrictionsResolvedResult;
            RestrictionsResolved = restrictionsResolved;
            EventEntity = eventEntity;
        }

        public bool GetViewRestrictionsResolvedResult { get; set; }

        public string[] RestrictionsResolved { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

    }
}
