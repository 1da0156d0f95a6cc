/*
 * Declares a key/value mapping record that also carries OLAP and distribution URLs, a backend host
 * name, a boolean mode flag and Azure file-share storage settings.
 */
namespace BICoreModels.Interfaces
{
    public interface ICentralPointMapping
    {
        string Key { get; set; }
        string Value { get; set; }
        string OlapUrl { get; set; }
        string DistributionUrl { get; set; }
        string BackendHostName { get; set; }
        bool SageMode { get; set; }
        string AzStorageAccountConnectionString { get; set; }
        string AzFileShareName { get; set; }
    }
}
