/*
 * Carries the inputs for a command-center lookup by parent: a login token plus environment,
 * data-source and parent identifiers, all as strings.
 */
namespace BICoreModels.ServiceModels
{
    public class GetCommandCenterByParentIdRequest
    {
        public GetCommandCenterByParentIdRequest()
        {

        }

        /// <summary>
        /// Copies each argument into its property as given, with no null or format check, so empty
        /// or null identifiers pass through unchanged.
        /// </summary>
        public GetCommandCenterByParentIdRequest(string loginToken, string envId, string dataSourceId, string parentId)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DataSourceId = dataSourceId;
            ParentId = parentId;
        }

        public string LoginToken { get; set; }
        public string EnvId { get; set; }
        public string DataSourceId { get; set; }
        public string ParentId { get; set; }
    }
}
