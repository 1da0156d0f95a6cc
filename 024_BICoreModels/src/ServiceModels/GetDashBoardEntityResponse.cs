/*
 * Returns dashboard entities as an array together with a success flag and the trace event for the
 * call.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetDashBoardEntityResponse
    {
        public GetDashBoardEntityResponse()
        {

        }

        /// <summary>
        /// Keeps the given array itself rather than a copy, so the response and the caller share
        /// the same array.
        /// </summary>
        public GetDashBoardEntityResponse(bool getDashBoardEntityResult, DashBoardEntity[] dashBoardEntities, IDrataliaTraceEvent eventEntity)
        {
            GetDashBoardEntityResult = getDashBoardEntityResult;
            DashBoardEntities = dashBoardEntities;
            EventEntity = eventEntity;
        }

        public bool GetDashBoardEntityResult { get; set; }
        public DashBoardEntity[] DashBoardEntities { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
