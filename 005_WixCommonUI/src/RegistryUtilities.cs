using System;
using System.ComponentModel.Composition;
using System.Linq;
using Microsoft.Win32;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    /// <summary>
    /// Registry access for setup. HKLM is read and written in its 64-bit view, so a 32-bit setup sees
    /// the same keys as a 64-bit one and reaches Wow6432Node only where a path names it.
    /// </summary>
    [Export(typeof(IRegistryUtilities))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class RegistryUtilities : IRegistryUtilities
    {
        private readonly IEngine _engine;

        [ImportingConstructor]
        public RegistryUtilities(IEngine engine)
        {
            _engine = engine ?? throw new ArgumentNullException(nameof(engine));
        }

        public object GetRegistryValue32Bit(RegistryHive hive, string path, string v) => GetRegistryValue(hive, RegistryView.Registry32, path, v);

        public object GetRegistryValue64Bit(RegistryHive hive, string path, string v) => GetRegistryValue(hive, RegistryView.Registry64, path, v);

        public string GetLocalMachineRegistryValue(string subKey, string key) =>
            GetRegistryValue(RegistryHive.LocalMachine, RegistryView.Registry64, subKey, key)?.ToString();

        public string GetCurrentUserRegistryValue(string subKey, string key) =>
            GetRegistryValue(RegistryHive.CurrentUser, RegistryView.Default, subKey, key)?.ToString();

        public bool LocalMachineRegistryKeyExists(string key)
        {
            using var baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64);
            using var subKey = baseKey.OpenSubKey(key);
            return subKey != null;
        }

        public void DeleteLocalMachineRegistryKey(string subKey, string key) =>
            DeleteRegistryKey(RegistryHive.LocalMachine, RegistryView.Registry64, subKey, key);

        public void DeleteCurrentUserRegistryKey(string subKey, string key) =>
            DeleteRegistryKey(RegistryHive.CurrentUser, RegistryView.Default, subKey, key);

        /// <summary>
        /// The hosting bundle is the ASP.NET Core module for IIS plus the shared framework it serves.
        /// </summary>
        public bool IsNetBundleInstalled(string version) =>
            LocalMachineRegistryKeyExists(@"SOFTWARE\Microsoft\IIS Extensions\IIS AspNetCore Module V2") && IsNetSharedFrameworkInstalled(version);

        public bool IsNetRuntimeInstalled(string version) => HasInstalledFramework("Microsoft.NETCore.App", version);

        public bool IsNetSharedFrameworkInstalled(string version) => HasInstalledFramework("Microsoft.AspNetCore.App", version);

        public bool IsIISInstalled() => GetLocalMachineRegistryValue(@"SOFTWARE\Microsoft\InetStp", "MajorVersion") != null;

        /// <summary>
        /// .NET setup lists each installed version as a value name under its framework key; a version
        /// such as "8.0" matches any 8.0.x.
        /// </summary>
        private bool HasInstalledFramework(string framework, string version)
        {
            using var baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64);
            using var key = baseKey.OpenSubKey($@"SOFTWARE\dotnet\Setup\InstalledVersions\x64\sharedfx\{framework}");
            return key != null && key.GetValueNames().Any(v => v == version || v.StartsWith(version + ".", StringComparison.Ordinal));
        }

        private static object GetRegistryValue(RegistryHive hive, RegistryView view, string path, string name)
        {
            using var baseKey = RegistryKey.OpenBaseKey(hive, view);
            using var key = baseKey.OpenSubKey(path);
            return key?.GetValue(name);
        }

        /// <summary>
        /// Deletes the key with its subkeys; a key or parent that is not there is left as it is.
        /// </summary>
        private void DeleteRegistryKey(RegistryHive hive, RegistryView view, string subKey, string key)
        {
            using var baseKey = RegistryKey.OpenBaseKey(hive, view);
            using var parent = baseKey.OpenSubKey(subKey, true);
            if (parent?.OpenSubKey(key) is RegistryKey existing)
            {
                existing.Dispose();
                _engine.LogInformation($@"Deleting registry key {hive}\{subKey}\{key}");
                parent.DeleteSubKeyTree(key, false);
            }
        }
    }
}
