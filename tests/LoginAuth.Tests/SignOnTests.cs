using System;
using System.IO;
using System.Threading;
using System.Threading.Tasks;
using Auth.Models;
using Xunit;

namespace LoginAuth.Tests
{
    /// <summary>
    /// Single sign-on through AuthManager against the running stand-ins: the identity provider,
    /// the browser that follows its pages and the central point server that holds the provider's
    /// settings and maps the identity to a user. The tests share the static login state, so they
    /// stay in this one class and run one after another.
    /// </summary>
    public class SignOnTests : IClassFixture<SignOnFixture>
    {
        private readonly SignOnFixture _standIns;

        public SignOnTests(SignOnFixture standIns)
        {
            _standIns = standIns;
        }

        /// <summary>Signs in as the person at the stand-in browser, who types this user and password.</summary>
        private static async Task<Models.CaltetixLoginInfo> SignIn(string user, string password, string providerId = SignOnFixture.ProviderId)
        {
            Environment.SetEnvironmentVariable("BROWSER_USER", user);
            Environment.SetEnvironmentVariable("BROWSER_PASSWORD", password);
            using (var timeout = new CancellationTokenSource(TimeSpan.FromSeconds(60)))
                return await AuthManager.StartAuthLoginAsync(providerId, SignOnFixture.CentralPoint, timeout.Token);
        }

        [Fact]
        public async Task OpenIdConnectSignInGivesTheMappedUserAndAnswersTheBrowser()
        {
            File.Delete(_standIns.BrowserLog);

            var login = await SignIn("jane", "Jane#2024");

            Assert.True(login.IsSuccessfulLogin, _standIns.Log.ToString());
            Assert.Equal("jdoe", login.CaltetixUserName);
            Assert.Equal("jane.doe@idp.example.com", login.LoginUserIdentifier);
            Assert.Equal(SignOnFixture.ProviderId, login.ServiceId);
            Assert.Equal(SignOnFixture.CentralPoint, login.CentralPointPath);
            // The listener's page reaches the browser after the login has returned.
            for (var i = 0; i < 50 && !(File.Exists(_standIns.BrowserLog) && File.ReadAllText(_standIns.BrowserLog).Contains("You are now signed in.")); i++)
                await Task.Delay(100);
            Assert.Contains("<title>Sign-in complete</title>", File.ReadAllText(_standIns.BrowserLog));
        }

        [SamlFact]
        public async Task Saml2SignInGivesTheMappedUser()
        {
            var login = await SignIn("jane", "Jane#2024", SignOnFixture.SamlProviderId);

            Assert.True(login.IsSuccessfulLogin, _standIns.Log.ToString());
            Assert.Equal("jdoe", login.CaltetixUserName);
            Assert.Equal("jane.doe@idp.example.com", login.LoginUserIdentifier);
        }

        [Fact]
        public async Task SignInIsRefusedForAnUnmappedUserAndWhenTheProviderRefuses()
        {
            var unmapped = await SignIn("sam", "Sam#2024");
            Assert.False(unmapped.IsSuccessfulLogin);
            Assert.Null(unmapped.CaltetixUserName);
            Assert.Equal("No user matches the identifier sam.roe@idp.example.com", unmapped.ErrorMessage);

            // A wrong password: the provider sends the browser back with access_denied and no code.
            var refused = await SignIn("jane", "wrong");
            Assert.False(refused.IsSuccessfulLogin);
            Assert.Equal("Sign-in failed. See the log for details.", refused.ErrorMessage);
        }

        [Fact]
        public void ExpiredIdentityProviderCertificateIsRefused()
        {
            const string expired = "MIIBFDCBugIBATAKBggqhkjOPQQDAjAWMRQwEgYDVQQDDAtFeHBpcmVkIElkUDAeFw0yMDAxMDEwMDAwMDBaFw0yMTAxMDEwMDAwMDBaMBYxFDASBgNVBAMMC0V4cGlyZWQgSWRQMFkwEwYHKoZIzj0CAQYIKoZIzj0DAQcDQgAE40dFcjA7ha8fY8QHUyWVMXZzKy85NvNo1pvZoJqRzrICRq371+YIRTCXEW1CIX8Ii9YYal+jEPxlNmql7aF5aTAKBggqhkjOPQQDAgNJADBGAiEAsncmagZrsivHDpcXRPCvF7bv1ILz9WbYd/Rw2VZzLGYCIQC6xVKlhxZGU7/ClYhwjy8AHHAvXLcM0rKBKWtvq5cMUg==";
            IdentityService Provider(string certificate) => new IdentityService
            {
                Issuer = "http://localhost/Dratalia/",
                AllowedIssuer = "http://127.0.0.1/saml",
                SingleSignOnDestination = "http://127.0.0.1/saml/sso",
                Certificate = certificate,
            };

            var error = Assert.Throws<Exception>(() => SAML2ServiceHelper.Saml2ServiceHelper.GetSamlConfiguration(Provider(expired)));
            Assert.Equal("The IdP signing certificates has expired.", error.Message);
            Assert.Single(SAML2ServiceHelper.Saml2ServiceHelper.GetSamlConfiguration(Provider(_standIns.IdentityProviderCertificate)).SignatureValidationCertificates);
        }
    }

    /// <summary>
    /// ITfoxtec's .NET Framework build (015, 021 and the stand-in's SAML side) stands on WIF's SAML
    /// 2.0 classes in System.IdentityModel, which Mono lacks: there the SAML 2.0 sign-in can't run.
    /// </summary>
    public sealed class SamlFactAttribute : FactAttribute
    {
        public SamlFactAttribute()
        {
            if (Type.GetType("System.IdentityModel.Tokens.Saml2SecurityTokenHandler, System.IdentityModel, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089") == null)
                Skip = "WIF's SAML 2.0 classes (System.IdentityModel), which ITfoxtec's .NET Framework build needs, are missing (Mono).";
        }
    }
}
