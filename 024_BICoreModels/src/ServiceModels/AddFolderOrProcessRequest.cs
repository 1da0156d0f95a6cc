using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for the AddFolderOrProcess USP
    /// </summary>
    public class AddFolderOrProcessRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public AddFolderOrProcessRequest()
        {
        }

        /// <summary>
        /// Constructor
        /// </summary>
        public AddFolderOrProcessRequest(string loginToken, CommandCenterEntity infosCmdCenter, string dataSourceId)
        {
            // DataSourceId is passed alongside the command-center entity.
            LoginToken = loginToken;
            InfosCmdCenter = infosCmdCenter;
            DataSourceId = dataSourceId;
        }

        /// <summary>
        /// Login Token
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// INFOSCMDCENTER
        /// </summary>
        public CommandCenterEntity InfosCmdCenter { get; set; }

        /// <summary>
        /// @DATASOURCEID
        /// </summary>
        public string DataSourceId { get; set; }
    }
}
