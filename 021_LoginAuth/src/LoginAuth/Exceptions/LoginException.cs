using System;

namespace LoginAuth.Exceptions
{
    /// <summary>
    /// A sign-in refused for a reason the user may read: AuthManager shows its message as it is,
    /// where any other error becomes the general "see the log" text.
    /// </summary>
    [Serializable]
    public class LoginException : Exception
    {
        public LoginException(string message) : base(message)
        {
        }
    }
}
