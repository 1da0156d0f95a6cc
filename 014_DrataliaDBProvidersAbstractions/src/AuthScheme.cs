/*
 * Authentication schemes; AccessKey carries the Description display text "Access Key".
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions;
public enum AuthScheme 
{
    NONE,
    NTLM,
    BASIC,
    DIGEST,
    OAUTH,
    AzureAD,
    [Description("Access Key")]
    AccessKey,
    OAUTHCLIENT,
}
