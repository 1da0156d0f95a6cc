/*
 * Reads the installer language recorded in the local machine registry for the add-in, building on
 * the engine-based base registry helper; it is exported as one shared instance.
 */
using System.ComponentModel.Composition;
using Microsoft.Win32;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI
{
    [Export(typeof(IExcelAddinRegistryUtilities))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class ExcelAddinRegistryUtilities : RegistryUtilities, IExcelAddinRegistryUtilities
    {
        [ImportingConstructor]
        public ExcelAddinRegistryUtilities(IEngine engine)
            : base(engine)
        {
        }

        public string GetLanguage()
        {
            using (var drataliaSubkey = GetExcelAddInSubKey())
            {
                // Yields null when the key or the InstallerLanguage value is absent; a value
                // stored as a non-string type makes the cast throw.
                return (string) drataliaSubkey?.GetValue("InstallerLanguage");
            }
        }

        private RegistryKey GetExcelAddInSubKey(bool writable = false)
        {
            return Registry.LocalMachine.OpenSubKey("SOFTWARE\\Dratalia Software Inc.\\Excel Add-in",
                writable);
        }
    }
}
