/*
 * Maps a provider's response fields to properties through JSON names such as "code" and
 * "id_token". IsEmpty tells whether any result or error came back.
 */
using System.Text.Json.Serialization;

namespace Auth.Models;

public class AuthResponseParameters
{
    [JsonPropertyName("state")]
    public string State { get; set; }
    [JsonPropertyName("error")]
    public string Error { get; set; }
    [JsonPropertyName("error_description")]
    public string ErrorDescription { get; set; }

    [JsonPropertyName("code")]
    public string AuthorizationCode { get; set; }
    [JsonPropertyName("id_token")]
    public string IdToken { get; set; }
    [JsonPropertyName("access_token")]
    public string AccessToken { get; set; }
    [JsonPropertyName("token_type")]
    public string TokenType { get; set; }
    [JsonPropertyName("refresh_token")]
    public string RefreshToken { get; set; }

    /// <summary>
    /// Null parts concatenate as empty and State is left out, so a response carrying only
    /// State="abc" counts as empty.
    /// </summary>
    public bool IsEmpty() => string.IsNullOrWhiteSpace(Error + ErrorDescription + AuthorizationCode + IdToken + AccessToken + TokenType + RefreshToken);
}
