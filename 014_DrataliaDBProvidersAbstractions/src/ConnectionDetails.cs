/*
 * The abstract base gives each connection record an Id and a connection type. ConnectionDetails
 * adds the brand, the property and provider information objects, and a description that defaults
 * to empty.
 */
namespace Dratalia.DBProviders.Abstractions;
public abstract class ConnectionBase
{
    public string Id { get; set; }
    public ProviderConnectionType Type { get; set; }
}

public class ConnectionDetails : ConnectionBase
{
    public ConnectionBrand ConnectionBrand { get; set; }
    public IConnectionInformationProperties ConnectionProperties { get; set; }
    public IProviderConnectionInformation ConnectionProviderDetails { get; set; }
    public string Description { get; set; } = string.Empty;
}
