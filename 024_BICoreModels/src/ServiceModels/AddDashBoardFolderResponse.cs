using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response to add a dashboard folder
    /// </summary>
    public class AddDashBoardFolderResponse
    {
        /// <summary>
        /// Response Constructor
        /// </summary>
        public AddDashBoardFolderResponse()
        {
        }

        /// <summary>
        /// Response Constructor
        /// </summary>
        public AddDashBoardFolderResponse(bool addDashBoardFolderResult, BusinessEntities.DashBoardEntity dashboardEntity, IDrataliaTraceEvent eventEntity)
        {
            // The flag, the entity and the trace event are stored as given; EventEntity holds the
            // error when the call fails.
            AddDashBoardFolderResult = addDashBoardFolderResult;
            DashboardEntity = dashboardEntity;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Returns true if operation was successful
        /// </summary>
        public bool AddDashBoardFolderResult { get; set; }

        /// <summary>
        /// Returns added dashboard entity
        /// </summary>
        public BusinessEntities.DashBoardEntity DashboardEntity { get; set; }

        /// <summary>
        /// Returns the exception if occurs
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
