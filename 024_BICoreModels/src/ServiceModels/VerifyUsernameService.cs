/*
 * Request naming a user with a path, Windows domain and host name, and a response describing that
 * account through an Id, a UserType and a set of independent flags, plus a trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class VerifyUsernameRequest
    {
        /// <summary>
        /// Requires all four strings; nothing is checked, so an empty domain or host passes through
        /// as given.
        /// </summary>
        public VerifyUsernameRequest(string cpPath, string userName, string windowsDomain, string hostName)
        {
            CpPath = cpPath;
            UserName = userName;
            WindowsDomain = windowsDomain;
            HostName = hostName;
        }

        //
        // Common
        //
        //
        // Service Specific
        //
        public string CpPath { get; set; }
        public string UserName { get; set; }
        public string WindowsDomain { get; set; }
        public string HostName { get; set; }
    }

    /// <summary>
    /// Has no constructor, so every flag starts false and Id null until the responder sets them.
    /// </summary>
    public class VerifyUsernameResponse
    {
        //
        // Service Specific
        //
        public bool VerifyUsernameResult { get; set; }
        public string Id { get; set; }
        public bool IsExist { get; set; }
        public bool IsLockedOut { get; set; }
        public bool IsApproved { get; set; }
        public bool EnvironementsDefined { get; set; }
        public bool IsWindowsDomainRequired { get; set; }
        public bool IsValidDomain { get; set; }
        public bool IsValidAccount { get; set; }
        public bool IsAdmin { get; set; }
        public UserType UserType { get; set; }
        // Common
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
