/*
 * Sends a login token together with an array of job condition entities. The constructor keeps the
 * caller's array, not a copy.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class CanProcessJobRequest
    {
        public CanProcessJobRequest()
        { 
        
        }

        public CanProcessJobRequest(string loginToken, JobConditionEntity[] conditions)
        {
            LoginToken = loginToken;
            Conditions = conditions;
        }

        public string LoginToken { get; set; }

        public JobConditionEntity[] Conditions { get; set; }
    }
}
