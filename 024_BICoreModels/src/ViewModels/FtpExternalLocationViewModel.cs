/*
 * FTP location settings on top of the file server fields.
 */
namespace BICoreModels.ViewModels
{
    public class FtpExternalLocationViewModel : FileServerExternalLocationViewModel
    {
        /// <summary>
        /// Only the getter is overridden, so this always reads FTP, whatever value is assigned.
        /// </summary>
        public override LocationType LocationType
        {
            get => LocationType.FTP;
        }

        /// <summary>
        /// By default SSL and implicit mode are off, passive mode is on, and the retry and timeout
        /// fields have preset values.
        /// </summary>
        public bool EnableSSL { get; set; } = false;
        public bool IsImplicit { get; set; } = false;
        public bool IsPassive { get; set; } = true;
        public int RetryAttempts { get; set; } = 4;
        public int DataConnectionTimeout { get; set; } = 120000;
    }
}
