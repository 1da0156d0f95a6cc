/*
 * Carries a view's restrictions as a dictionary of string lists, plus a success flag and a trace
 * event; both constructors leave the choice of values entirely to the caller.
 */
using BICoreModels.Interfaces;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class GetViewRestrictionsResponse
    {
        public GetViewRestrictionsResponse()
        {

        }

        public GetViewRestrictionsResponse(bool getViewRestrictionsResult, Dictionary<string, List<string>> restrictions, IDrataliaTraceEvent eventEntity)
        {
            GetViewRestrictionsResult = getViewRestrictionsResult;
            Restrictions = restrictions;
            EventEntity = eventEntity;
        }

        public bool GetViewRestrictionsResult { get; set; }

        /// <summary>
        /// The constructor stores the caller's dictionary reference rather than a copy, so later
        /// changes to it also show here.
        /// </summary>
        public Dictionary<string, List<string>> Restrictions { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
