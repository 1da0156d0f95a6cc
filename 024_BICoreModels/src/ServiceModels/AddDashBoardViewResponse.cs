using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{

    /// <summary>
    /// Class containing the results for addDashBoardView
    /// </summary>
    public class AddDashBoardViewResponse
    {
        /// <summary>
        /// AddDashBoard Constructor
        /// </summary>
        public AddDashBoardViewResponse()
        {
        }

        /// <summary>
        /// AddDashBoard Constructor
        /// </summary>
        public AddDashBoardViewResponse(bool addDashBoardViewResult, BusinessEntities.DashBoardEntity dashBoardEntity, string dashBoardGuid, IDrataliaTraceEvent eventEntity)
        {
            // DashBoardGuid is returned apart from the entity.
            AddDashBoardViewResult = addDashBoardViewResult;
            DashBoardEntity = dashBoardEntity;
            DashBoardGuid = dashBoardGuid;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets and set AddDashBoardViewResult
        /// </summary>
        public bool AddDashBoardViewResult { get; set; }

        /// <summary>
        /// Gets and set DashBoardEntity
        /// </summary>
        public BusinessEntities.DashBoardEntity DashBoardEntity { get; set; }

        /// <summary>
        /// Gets and set DashboardGuid
        /// </summary>
        public string DashBoardGuid { get; set; }

        /// <summary>
        /// Gets and sets EventEntity
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
