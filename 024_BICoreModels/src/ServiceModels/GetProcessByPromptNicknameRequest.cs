/*
 * Carries a login token, an environment identifier and a prompt nickname for finding a process by
 * that nickname.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessByPromptNicknameRequest
    /// </summary>
    public class GetProcessByPromptNicknameRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessByPromptNicknameRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="envId"></param>
        /// <param name="promptNickname"></param>
        public GetProcessByPromptNicknameRequest(string loginToken, string envId, string promptNickname)
        {
            // Assigns the three strings unchanged; the nickname is not trimmed or case-adjusted
            // here, so it stays exactly as passed.
            LoginToken = loginToken;
            EnvId = envId;
            PromptNickname = promptNickname;
        }

        public string LoginToken { get; set; }
        public string EnvId { get; set; }
        public string PromptNickname { get; set; }
    }
}
