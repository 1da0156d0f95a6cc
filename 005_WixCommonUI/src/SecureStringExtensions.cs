/*
 * Converts a SecureString to a plain string through a temporary unmanaged copy.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

namespace Wix.Common.UI
{
    public static class SecureStringExtensions
    {
        public static string ToUnsecureString(this SecureString securePassword)
        {
            if (securePassword == null)
            {
                throw new ArgumentNullException("securePassword");
            }

            IntPtr unmanagedString = IntPtr.Zero;
            try
            {
                unmanagedString = Marshal.SecureStringToGlobalAllocUnicode(securePassword);
                return Marshal.PtrToStringUni(unmanagedString);
            }
            finally
            {
                // Runs even when the copy or conversion throws, and zeroes the unmanaged buffer
                // before freeing it so the text does not stay in native memory.
                Marshal.ZeroFreeGlobalAllocUnicode(unmanagedString);
            }
        }
    }
}
