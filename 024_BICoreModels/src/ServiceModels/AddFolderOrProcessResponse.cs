using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response for the addFolderOrProcess
    /// </summary>
    public class AddFolderOrProcessResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public AddFolderOrProcessResponse()
        {
        }

        /// <summary>
        /// Constructor
        /// </summary>
        public AddFolderOrProcessResponse(bool addFolderOrProcessResult, BusinessEntities.CommandCenterEntity commandCenterEntity, IDrataliaTraceEvent eventEntity)
        {
            // EventEntity holds the error code and message when the call fails.
            AddFolderOrProcessResult = addFolderOrProcessResult;
            CommandCenterEntity = commandCenterEntity;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// addFolderOrProcess result
        /// </summary>
        public bool AddFolderOrProcessResult { get; set; }

        /// <summary>
        /// Added Command Center entity
        /// </summary>
        public BusinessEntities.CommandCenterEntity CommandCenterEntity { get; set; }

        /// <summary>
        /// Event entity error code and message
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
