namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Payload to add a dashboard view under the parent item given by ParentId.
    /// </summary>
    public class AddDashBoardViewRequest
    {
        /// <summary>
        /// AddDashBoard Constructor
        /// </summary>
        public AddDashBoardViewRequest()
        {
        }

        /// <summary>
        /// AddDashBoard Constructor
        /// </summary>
        public AddDashBoardViewRequest(string loginToken, int parentId, BusinessEntities.DashBoardEntity entity)
        {
            // The entity is stored by reference.
            LoginToken = loginToken;
            ParentId = parentId;
            Entity = entity;
        }

        #region Public Properties

        /// <summary>
        /// Gets/sets Login Token
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets/sets Parent ID
        /// </summary>
        public int ParentId { get; set; }

        /// <summary>
        ///  Gets/sets Infos Dash Board
        /// </summary>
        public BusinessEntities.DashBoardEntity Entity
        { get; set; }

        #endregion Public Properties
    }
}
