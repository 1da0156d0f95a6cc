/*
 * Reads and deletes registry values under the local machine and current user hives, and reads
 * values from a given hive in 32-bit or 64-bit form. It also checks whether .NET components and
 * IIS are present.
 */
using Microsoft.Win32;

namespace Wix.Common.UI
{
    public interface IRegistryUtilities
    {
        /// <summary>
        /// The result is typed as object, so callers must cast it to the type the value is stored
        /// as.
        /// </summary>
        object GetRegistryValue32Bit(RegistryHive hive, string path, string v);

        object GetRegistryValue64Bit(RegistryHive hive, string path, string v);

        string GetLocalMachineRegistryValue(string subKey, string key);

        string GetCurrentUserRegistryValue(string subKey, string key);

        bool LocalMachineRegistryKeyExists(string key);

        void DeleteLocalMachineRegistryKey(string subKey, string key);

        void DeleteCurrentUserRegistryKey(string subKey, string key);

        bool IsNetBundleInstalled(string version);

        bool IsNetRuntimeInstalled(string version);

        bool IsNetSharedFrameworkInstalled(string version);

        bool IsIISInstalled();
    }
}
