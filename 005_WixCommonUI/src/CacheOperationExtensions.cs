/*
 * Maps a bundle cache operation onto the ActionType used elsewhere; a package that needs no
 * caching counts as Execute.
 */
using System;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public static class CacheOperationExtensions
    {
        public static ActionType ToActionType(this CacheOperation operation)
        {
            // Any other value, including an undefined integer cast to the enum, throws
            // ArgumentOutOfRangeException.
            return operation switch
            {
                CacheOperation.None => ActionType.Execute,
                CacheOperation.Copy => ActionType.Copy,
                CacheOperation.Download => ActionType.Download,
                CacheOperation.Extract => ActionType.Extract,
                _ => throw new ArgumentOutOfRangeException(nameof(operation), operation, null)
            };
        }
    }
}
