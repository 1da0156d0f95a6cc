namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Payload to add a dashboard folder
    /// </summary>
    public class AddDashBoardFolderRequest
    {
        /// <summary>
        /// Request Constructor
        /// </summary>
        public AddDashBoardFolderRequest()
        {
        }

        /// <summary>
        /// Request Constructor
        /// </summary>
        public AddDashBoardFolderRequest(string loginToken, BusinessEntities.DashBoardEntity infosDashBoard)
        {
            // Both values are stored as passed.
            LoginToken = loginToken;
            InfosDashBoard = infosDashBoard;
        }

        /// <summary>
        /// Gets/sets login token
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets/sets the added dashboard
        /// </summary>
        public BusinessEntities.DashBoardEntity InfosDashBoard { get; set; }
    }
}
