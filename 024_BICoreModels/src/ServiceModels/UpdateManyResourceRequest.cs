/*
 * Sends a batch of resources, sharing a single type name, for update under a login token.
 */
namespace BICoreModels.ServiceModels
{
    public class UpdateManyResourceRequest
    {
        #region Constructors (2)

        public UpdateManyResourceRequest()
        {
        }

        public UpdateManyResourceRequest(string loginToken, object[] resources, string resourceTypeName)
        {
            LoginToken = loginToken;
            Resources = resources;
            ResourceTypeName = resourceTypeName;
        }

        #endregion Constructors

        #region Properties (3)

        public string LoginToken { get; set; }

        /// <summary>
        /// Typed only as object, so nothing here ties the elements to ResourceTypeName; the array
        /// is stored without copying.
        /// </summary>
        public object[] Resources { get; set; }

        public string ResourceTypeName { get; set; }

        #endregion Properties
    }
}
