/*
 * REST configuration: brand, accepted authentication types and RSB generator, plus string getters
 * for URI, headers and properties.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public interface IRestConfig
    {
        RestBrand RestBrand { get; }

        AuthenticationType[] SupportedAuthenticationTypes { get; }

        RsbGeneratorType RsbGenerator { get; set; }

        string GetURI();

        string GetCustomHeaders();

        string GetCustomProperties();
    }
}
