using System;
using System.Threading;
using System.Threading.Tasks;
using BICoreModels.ViewModels;
using LoginAuth.Models;

namespace LoginAuth.Services.LoginServices;

/// <summary>
/// Implementations are disposable, so callers should dispose a login service after use. LoginAsync
/// reports failure through the returned result's status and error message.
/// </summary>
public interface IAuthLoginService : IDisposable
{
    /// <summary>
    /// Applies the Login in order to the user can use the site.
    /// </summary>
    /// <param name="providerConfig"></param>
    /// <param name="ct"></param>
    /// <returns>The result of login.</returns>
    Task<ExternalLoginResult> LoginAsync(BaseAuthServiceViewModel providerConfig, string cpPath, CancellationToken ct);

    /// <summary>
    /// Signs in with a refresh token when the refresh token has not expired.
    /// </summary>
    void LoginWithRefreshToken();
}
