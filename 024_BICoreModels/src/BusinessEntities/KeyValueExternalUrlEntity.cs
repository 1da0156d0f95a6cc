/*
 * Provides the string-to-string pair built by CentralPointEntity.ExternalUrlsKV for external URLs.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class KeyValueExternalUrlEntity : KeyValueEntity<string, string>, IKeyValueExternalUrl
    { }
}
