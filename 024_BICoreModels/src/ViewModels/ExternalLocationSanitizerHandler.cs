/*
 * Picks the sanitizer for a location's type and runs it. FTP goes to FileServerSanitizer, SFTP to
 * SftpSanitizer, and any other type is left as it is. Desanitize fills placeholders in an incoming
 * location from a stored one, and only when both have the same type.
 */
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Security;

namespace BICoreModels.ViewModels
{
    public static class ExternalLocationSanitizerHandler
    {
        /// <summary>
        /// One static map shared by all calls, with one sanitizer instance per location type.
        /// </summary>
        private static Dictionary<LocationType, IExternalLocationSanitizer> _sanitizers = new Dictionary<LocationType, IExternalLocationSanitizer>()
        {
            { LocationType.FTP, new FileServerSanitizer() },
            { LocationType.SFTP, new SftpSanitizer() }
        };

        public static void Sanitize(BaseExternalLocationViewModel location)
        {
            if (_sanitizers.TryGetValue(location.LocationType, out IExternalLocationSanitizer sanitizer))
            {
                sanitizer.Sanitize(location);
            }
        }

        // restore values from <from> where <to> holds the placeholder values
        public static void Desanitize(BaseExternalLocationViewModel to, BaseExternalLocationViewModel from)
        {
            // If the types differ, neither model is changed.
            if (to.LocationType != from.LocationType)
            {
                return;
            }

            if (_sanitizers.TryGetValue(to.LocationType, out IExternalLocationSanitizer sanitizer))
            {
                sanitizer.Desanitize(to, from);
            }
        }
    }
}
