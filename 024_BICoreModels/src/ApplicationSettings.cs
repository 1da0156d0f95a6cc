/*
 * Process-wide settings kept as static properties with defaults, which any code can read or assign
 * at any time; nothing here locks or synchronizes them. ApplicationMode is the switch that drives
 * IsSage and ProductName, which are recomputed on every read, so assigning a new mode changes both
 * at once.
 */
using System;

namespace BICoreModels
{
    public static class ApplicationSettings
    {
        public static ApplicationMode ApplicationMode { get; set; } = ApplicationMode.Dratalia;

        public static bool IsSage => ApplicationMode == ApplicationMode.Sage;

        public static string ProductName => IsSage ? "Sage Enterprise Intelligence" : "Dratalia";
        public static bool IsCloudMode { get; set; } = default(bool);
        public static bool IsBetaMode { get; set; } = default(bool);

        public static bool IsLoadBalancingMode { get; set; } = default(bool);

        /// <summary>
        /// These string settings start out null, unlike the string.Empty defaults below, so readers
        /// must handle null until something assigns them.
        /// </summary>
        public static string SSONameIdentifier { get; set; } = default(string);

        public static string GoogleMapKey { get; set; } = default(string);

        public static string VirusScanAPIKey { get; set; } = default(string);

        public static string ApiKey { get; set; } = default(string);

        public static string FileStorageConnectionString { get; set; } = string.Empty;
        public static string FileShareName { get; set; } = string.Empty;
        public static string CloudMappingServer { get; set; } = string.Empty;
        public static string OLAPSliceCount { get; set; } = "Count";
        public static int OlapQueryTimeOut { get; set; } = 21600;

        /// <summary>
        /// Starts as null until assigned, while the string version fields below start empty.
        /// </summary>
        public static Version SemanticVersion { get; set; } = default(Version);

        public static string Version { get; set; } = string.Empty;
        public static string ReleaseVersion { get; set; } = string.Empty;
        public static string BuildVersion { get; set; } = string.Empty;

        public static int MaximumLogoutWaitTime { get; set; } = 5000;
    }
}
