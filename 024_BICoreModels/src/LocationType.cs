/*
 * File transfer protocol of a location: FTP or SFTP.
 */
namespace BICoreModels
{
    public enum LocationType
    {
        FTP,
        SFTP
    }
}
