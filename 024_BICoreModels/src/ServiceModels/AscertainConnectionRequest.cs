/*
 * Carries a login token with domain, user name, CpPath, IsSageMode and Url values in one object.
 * It is built either empty and filled through its setters, or all at once through the six-argument
 * constructor.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class AscertainConnectionRequest
    {
        public AscertainConnectionRequest()
        {

        }

        /// <summary>
        /// Copies each argument straight into its property without checks, so a null string stays
        /// null.
        /// </summary>
        public AscertainConnectionRequest(string loginToken, string domain, string userName, string cpPath,
                                          bool isSageMode, string url)
        {
            LoginToken = loginToken;
            Domain = domain;
            UserName = userName;
            CpPath = cpPath;
            IsSageMode = isSageMode;
            Url = url;
        }

        public string LoginToken { get; set; }

        public string Domain { get; set; }

        public string UserName { get; set; }

        public string CpPath { get; set; }

        public bool IsSageMode { get; set; }

        public string Url { get; set; }
    }
}
