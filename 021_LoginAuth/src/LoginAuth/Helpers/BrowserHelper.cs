using System;
using System.Diagnostics;

namespace LoginAuth.Helpers;

/// <summary>
/// Opens the identity provider's sign-in page in the system browser.
/// </summary>
public static class BrowserHelper
{
    /// <summary>
    /// Windows shell-executes the address. Mono elsewhere never hands an address to the desktop's
    /// opener (its shell-execute looks the address up as a file, mono/mono#19836), so there the
    /// opener, xdg-open, is started by name.
    /// </summary>
    public static void OpenUrl(string url)
    {
        if (Environment.OSVersion.Platform == PlatformID.Win32NT)
        {
            Process.Start(url);
        }
        else
        {
            Process.Start("xdg-open", "\"" + url + "\"");
        }
    }
}
