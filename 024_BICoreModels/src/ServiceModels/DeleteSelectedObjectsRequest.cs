/*
 * Sends one installation template entity with a login token for a delete-selected-objects call.
 * Either constructor can be used.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class DeleteSelectedObjectsRequest
    {
        public DeleteSelectedObjectsRequest()
        { 
        
        }

        public DeleteSelectedObjectsRequest(string loginToken, InstallationTemplateEntity template)
        {
            LoginToken = loginToken;
            Template = template;
        }

        public string LoginToken { get; set; }

        public InstallationTemplateEntity Template { get; set; }
    }
}
