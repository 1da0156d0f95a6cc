namespace BICoreModels.ViewModels
{
    /// <summary>
    /// An SFTP location, which may also sign in with a private key and its pass phrase.
    /// </summary>
    public class SftpExternalLocationViewModel : FileServerExternalLocationViewModel
    {
        public string PassPhrase { get; set; } = string.Empty;
        public byte[] PrivateKey { get; set; } = new byte[0];
    }
}
