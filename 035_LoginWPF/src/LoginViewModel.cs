/*
 * Holds a rule for remembering logins and an event argument carrying a URL.
 */
using System;

namespace LoginWPF
{
    internal static class LoginRememberMePolicy
    {
        public static bool ShouldRememberMe(bool isSsoLogin, bool? keepMeSignedIn)
        {
            // A null keepMeSignedIn counts as false.
            return isSsoLogin || keepMeSignedIn == true;
        }
    }

    public class UrlEventArgs : EventArgs
    {
        public string Url { get; set; }
    }
}
