using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response to add a view
    /// </summary>
    public class AddViewResponse
    {
        /// <summary>
        /// Response Constructor
        /// </summary>
        public AddViewResponse()
        {
        }

        /// <summary>
        /// Response Constructor
        /// </summary>
        public AddViewResponse(bool addViewResult, BusinessEntities.CommandCenterEntity commandCenterEntity, IDrataliaTraceEvent eventEntity)
        {
            AddViewResult = addViewResult;
            CommandCenterEntity = commandCenterEntity;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Returns true if operation was successful
        /// </summary>
        public bool AddViewResult { get; set; }

        /// <summary>
        /// Returns added command center entity
        /// </summary>
        public BusinessEntities.CommandCenterEntity CommandCenterEntity { get; set; }

        /// <summary>
        /// Returns the exception if occurs
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
