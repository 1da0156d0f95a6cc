using BICoreModels.BusinessEntities;
using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request used to find all prompts necessary to be modified in order to apply the filters in the supplies
    /// </summary>
    public class FindUsedProcessParametersRequest
    {
        /// <summary>
        /// These are backing fields behind the public properties. Reads and writes through either
        /// path hit the same storage.
        /// </summary>
        private string _loginToken;
        private string _envId;
        /// <summary>
        /// The array is stored by reference. Null and empty arrays are both accepted.
        /// </summary>
        private ViewEntity[] _views;

        /// <summary>
        /// Default constructor for FindUsedProcessParametersRequest class 
        /// </summary>
        public FindUsedProcessParametersRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary class fields
        /// </summary>
        /// <param name="loginToken">The unique identification of the current user, initializes the "LoginToken" property</param>
        /// <param name="envId">The environment ID, initializes the "EnvId" property</param>
        /// <param name="views">An array with all views that has used aliases from the supplied fields and filters, initializes the "Views" property</param>
        public FindUsedProcessParametersRequest(string loginToken, string envId, ViewEntity[] views)
        {
            // The constructor goes through the properties, whose setters only assign, so no
            // validation runs.
            LoginToken = loginToken;
            EnvId = envId;
            Views = views;
        }

        /// <summary>
        /// Gets or sets the unique identification of the current user
        /// </summary>
        public string LoginToken { get => _loginToken; set => _loginToken = value; }

        /// <summary>
        /// Gets or sets the environment ID
        /// </summary>
        public string EnvId { get => _envId; set => _envId = value; }

        /// <summary>
        /// Gets or sets an array with all views that has used aliases from the supplied fields and filters
        /// </summary>
        public ViewEntity[] Views { get => _views; set => _views = value; }
    }
}
