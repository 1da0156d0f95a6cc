namespace Wix.Common.UI
{
    /// <summary>
    /// Known installer error codes for consistent error handling.
    /// </summary>
    public static class InstallerErrorCodes
    {
        /// <summary>
        /// MSI installation is already running (1618 = ERROR_INSTALL_ALREADY_RUNNING).
        /// </summary>
        public const int MSI_INSTALL_ALREADY_RUNNING = 1618;
        
        /// <summary>
        /// HRESULT equivalent of 1618 error code.
        /// </summary>
        public const int MSI_INSTALL_ALREADY_RUNNING_HRESULT = unchecked((int)0x80070652);
        
        /// <summary>
        /// Checks if a status/HRESULT indicates MSI already running error.
        /// </summary>
        public static bool IsMsiAlreadyRunning(int status)
        {
            return status == MSI_INSTALL_ALREADY_RUNNING || 
                   status == MSI_INSTALL_ALREADY_RUNNING_HRESULT;
        }
    }
}
