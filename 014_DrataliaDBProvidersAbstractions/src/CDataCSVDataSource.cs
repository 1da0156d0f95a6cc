/*
 * Locations a CSV source can be read from, local or remote.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataCSVDataSource
{
    Local,
    HTTP,
    HTTPS,
    FTP,
    FTPS,
    GDrive,
    Box,
    AmazonS3,
    SharePoint
}
