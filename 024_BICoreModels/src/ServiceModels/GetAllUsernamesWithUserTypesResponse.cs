/*
 * Holds the reply to a username and user-type lookup: the list, a success flag and a trace event.
 * The full constructor stores the caller's list reference itself, so later changes to that list
 * show through UsernamesAndUserTypesList.
 */
using System.Collections.Generic;
using BICoreModels.Interfaces;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    public class GetAllUsernamesWithUserTypesResponse
    {
        /// <summary>
        /// Leaves the list and trace event null and the flag false until they are set.
        /// </summary>
        public GetAllUsernamesWithUserTypesResponse()
        {
        }

        public GetAllUsernamesWithUserTypesResponse(IList<UsernameAndUserType> usernamesAndUserTypesList, bool result, IDrataliaTraceEvent traceEvent)
        {
            UsernamesAndUserTypesList = usernamesAndUserTypesList;
            GetUsernamesAndUserTypesResult = result;
            EventEntity = traceEvent;
        }

        public IList<UsernameAndUserType> UsernamesAndUserTypesList
        {
            get;
            set;
        }

        public bool GetUsernamesAndUserTypesResult
        {
            get;
            set;
        }

        public IDrataliaTraceEvent EventEntity
        {
            get;
            set;
        }
    }
}
