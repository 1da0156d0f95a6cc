/*
 * Before the package named "ExcelAddIn" runs, wipes out an older install of the add-in, both its
 * files and its Windows Installer registration. The handler is a shared MEF export that gets its
 * registry helper through the constructor. Handle checks its arguments and logs. Only when the
 * package id matches, the product's HKLM key exists and that key has no Version value does it
 * delete the old install folder and then the registry entries. The registry cleanup covers
 * machine-wide and per-user uninstall data, per-user product data and dependency data.
 */
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;
using System.ComponentModel.Composition;
using System;
using System.Collections.Generic;
using System.IO;
using Microsoft.Win32;

namespace Wix.ExcelAddIn.UI.EventHandlers
{
    /// <summary>
    /// With the Shared creation policy, MEF gives one instance of this handler to every importer,
    /// so the handler must keep no per-event state.
    /// </summary>
    [Export(typeof(IEventHandler<ExecutePackageBeginEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class ExecutePackageBeginEventHandler : IEventHandler<ExecutePackageBeginEventArgs>
    {
        /// <summary>
        /// Registry helper used to check for the old install, read its folder and delete HKLM keys;
        /// per-user hives are edited directly through Microsoft.Win32 instead.
        /// </summary>
        private readonly IRegistryUtilities _registryUtilities;

        [ImportingConstructor]
        public ExecutePackageBeginEventHandler(IRegistryUtilities registryUtilities)
        {
            _registryUtilities = registryUtilities;
        }

        /// <summary>
        /// Any null argument throws ArgumentNullException before anything is logged, so the engine
        /// is never used when it is null.
        /// </summary>
        public void Handle(IBootstrapperCommand command, IEngine engine, ExecutePackageBeginEventArgs args)
        {
            if (command == null)
            {
                throw new ArgumentNullException(nameof(command));
            }

            if (engine == null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args == null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            engine.LogDebug($"Bootstrapper event PlanPackageBegin, package id: {args.PackageId}");

            // The && chain short-circuits in order: another package id skips all registry reads.
            // The cleanup runs only when the key exists but has no Version value; for example, a
            // key that holds only InstallFolder triggers it, while a key with any Version value
            // leaves everything alone.
            if (args.PackageId == "ExcelAddIn" &&
                _registryUtilities.LocalMachineRegistryKeyExists(@"SOFTWARE\Dratalia Software Inc.\Excel Add-in") &&
                _registryUtilities.GetLocalMachineRegistryValue(@"SOFTWARE\Dratalia Software Inc.\Excel Add-in", "Version") == null)
            {
                engine.Log(LogLevel.Standard, "Removing Files from old package.");
                this.RemovePreviousFiles();

                engine.Log(LogLevel.Standard, "Removing Registry entries of old package.");
                RemovePreviousRegistryKeys();
            }
        }

        /// <summary>
        /// Reads InstallFolder from the same product key and deletes that folder recursively; if
        /// Directory.Delete throws, the exception leaves Handle before any registry cleanup runs.
        /// </summary>
        private void RemovePreviousFiles()
        {
            var installPath = _registryUtilities.GetLocalMachineRegistryValue(@"SOFTWARE\Dratalia Software Inc.\Excel Add-in", "InstallFolder");
            Directory.Delete(installPath, true);
        }

        private void RemovePreviousRegistryKeys()
        {
            // The three lists are filled side by side, one Add to each per block, so the same
            // index in each list belongs to the same block; there are four blocks, so each list
            // holds four codes.
            var upgradeCodes = new List<string>();
            var productCodes = new List<string>();
            var packageCodes = new List<string>();

            upgradeCodes.Add("F5F596BFA7DBDB748906635749CDE8B1");
            productCodes.Add(@"{FB695F5F-BD7A-47BD-9860-367594DC8E1B}");
            packageCodes.Add(@"{af90f5c5-4623-43bd-ba3c-8e4607b0faab}");

            upgradeCodes.Add("6EEBBDF529F49B045A9107F12FCDC2B8");
            productCodes.Add(@"{5FDBBEE6-4F92-40B9-A519-701FF2DC2C8B}");
            packageCodes.Add(@"{a98792ab-035b-4771-8329-9b04e4e08a3a}");

            upgradeCodes.Add("81FD99371B885D6439E7B47696EF1C03");
            productCodes.Add(@"{7399DF18-88B1-46D5-937E-4B6769FEC130}");
            packageCodes.Add(@"{a138dae0-5073-4aba-93b3-b446f163b760}");

            upgradeCodes.Add("3BF564A9EF834F24787B8A53D82FF4B9");
            productCodes.Add(@"{9A465FB3-38FE-42F4-87B7-A8358DF24F9B}");
            packageCodes.Add(@"{e49dece6-e84e-4d7c-9aa7-66c4e4dbee5a}");

            // The machine-wide uninstall entries are removed by the braced product codes, through
            // the helper.
            foreach (var product in productCodes)
            {
                _registryUtilities.DeleteLocalMachineRegistryKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall", product);
            }

            // Opening the 64-bit view directly keeps the UserData listing off the redirected
            // 32-bit view if this process runs as 32-bit; the key is opened read-only and is used
            // only to list subkey names, while deletions go through the helper.
            using (var localMachine = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64))
            {
                var path = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData";

                using (var usersKey = localMachine.OpenSubKey(path, false))
                {
                    // Each subkey under UserData holds one account's installer data, and every
                    // upgrade-style code is deleted from its Products key; for example, three
                    // accounts and four codes make 12 delete calls.
                    foreach (var subKeyName in usersKey.GetSubKeyNames())
                    {
                        var productsPath = path + "\\" + subKeyName + "\\Products";

                        foreach (var key in upgradeCodes)
                        {
                            _registryUtilities.DeleteLocalMachineRegistryKey(productsPath, key);
                        }
                    }
                }
            }

            // Every user hive loaded under HKEY_USERS is then opened for writing. ".DEFAULT" is
            // skipped by an exact, case-sensitive match, and a hive that can't be opened (null) is
            // skipped.
            foreach (var subKeyName in Registry.Users.GetSubKeyNames())
            {
                if (subKeyName.Equals(".DEFAULT", StringComparison.Ordinal))
                {
                    continue;
                }

                using (var user = Registry.Users.OpenSubKey(subKeyName, true))
                {
                    if (user == null)
                    {
                        continue;
                    }

                    // Each subkey may be missing. Passing throwOnMissingSubKey false makes
                    // deleting an absent code do nothing, so all codes can be tried whether or not
                    // they were ever installed.
                    using (var products = user.OpenSubKey(@"Software\Microsoft\Installer\Products", true))
                    {
                        if (products != null)
                        {
                            foreach (var key in upgradeCodes)
                            {
                                products.DeleteSubKeyTree(key, throwOnMissingSubKey: false);
                            }
                        }
                    }

                    using (var uninstall = user.OpenSubKey(@"Software\Microsoft\Windows\CurrentVersion\Uninstall", true))
                    {
                        if (uninstall != null)
                        {
                            foreach (var key in packageCodes)
                            {
                                uninstall.DeleteSubKeyTree(key, throwOnMissingSubKey: false);
                            }
                        }
                    }

                    // Dependency entries are deleted under both the package codes and the product
                    // codes; this is the only per-user place where product codes are used.
                    using (var dependencies = user.OpenSubKey(@"Software\Classes\Installer\Dependencies", true))
                    {
                        if (dependencies != null)
                        {
                            foreach (var key in packageCodes)
                            {
                                dependencies.DeleteSubKeyTree(key, throwOnMissingSubKey: false);
                            }

                            foreach (var key in productCodes)
                            {
                                dependencies.DeleteSubKeyTree(key, throwOnMissingSubKey: false);
                            }
                        }
                    }
                }
            }
        }
    }
}
