/*
 * Lists accepted authentication types and holds the active authentication model.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public interface ISupportAuthentication
    {
        AuthenticationType[] SupportedAuthenticationTypes { get; }

        IBaseAuthentication AuthenticationModel { get; set; }
    }
}
