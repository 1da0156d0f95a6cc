using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Payload to add a view
    /// </summary>
    public class AddViewRequest
    {
        /// <summary>
        /// Request Constructor
        /// </summary>
        public AddViewRequest()
        {
        }

        /// <summary>
        /// Request Constructor
        /// </summary>
        public AddViewRequest(string loginToken, int parentId, ViewEntity entity)
        {
            LoginToken = loginToken;
            ParentId = parentId;
            Entity = entity;
        }

        /// <summary>
        /// Gets/sets login token
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets/sets parent ID
        /// </summary>
        public int ParentId { get; set; }

        /// <summary>
        ///  Gets/sets the view entity
        /// </summary>
        public ViewEntity Entity
        { get; set; }
    }
}
