/*
 * Response to a dashboard move: a flag, the DashBoardEntity array that results, and a trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class MoveToDashBoardEntityResponse
    {
        public MoveToDashBoardEntityResponse()
        {
        }

        /// <summary>
        /// Stores the arguments in DashboardEntities; note the lowercase b in its name, unlike in
        /// the class name.
        /// </summary>
        public MoveToDashBoardEntityResponse(bool moveToDashBoardEntityResult, DashBoardEntity[] dashboardEntities,
            IDrataliaTraceEvent eventEntity)
        {
            MoveToDashBoardEntityResult = moveToDashBoardEntityResult;
            DashboardEntities = dashboardEntities;
            EventEntity = eventEntity;
        }

        public bool MoveToDashBoardEntityResult { get; set; }
        public DashBoardEntity[] DashboardEntities { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
