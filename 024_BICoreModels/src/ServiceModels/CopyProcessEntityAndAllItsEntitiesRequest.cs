/*
 * Sends a command center entity together with an int array of views and a login token for a copy
 * call.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class CopyProcessEntityAndAllItsEntitiesRequest
    {
        public CopyProcessEntityAndAllItsEntitiesRequest()
        {
        
        }

        /// <summary>
        /// Keeps the viewsToCopy array by reference, so later edits by the caller are visible here.
        /// </summary>
        public CopyProcessEntityAndAllItsEntitiesRequest(string loginToken, CommandCenterEntity infosCmdCenter, int[] viewsToCopy)
        {
            LoginToken = loginToken;
            InfosCmdCenter = infosCmdCenter;
            ViewsToCopy = viewsToCopy;
        }

        public string LoginToken { get; set; }

        public CommandCenterEntity InfosCmdCenter { get; set; }

        public int[] ViewsToCopy { get; set; }
    }
}
