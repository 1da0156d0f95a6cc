/*
 * Identifies one command center item by its string Id and sends it with a login token for a
 * distribution-membership check.
 */
namespace BICoreModels.ServiceModels
{
    public class CommandCenterItemContainsDistributionRequest
    {
        public CommandCenterItemContainsDistributionRequest()
        { 
        
        }

        public CommandCenterItemContainsDistributionRequest(string loginToken, string id)
        {
            LoginToken = loginToken;
            Id = id;
        }

        public string LoginToken { get; set; }

        public string Id { get; set; }
    }
}
