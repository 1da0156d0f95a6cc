/*
 * Gives the rest of the setup UI typed access to the engine's built-in variables. The constructor
 * builds one wrapper per variable, binding the engine and the variable's name. Get-only properties
 * expose the wrappers, and the shared creation policy gives every importer the same instance.
 * LogFilesManager, for one, assigns WixBundleLog straight to a string.
 */
using System.ComponentModel.Composition;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    /// <summary>
    /// The engine's own variables, each read from the engine on first use.
    /// </summary>
    [Export(typeof(IWixBuiltInVariablesRepository))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class WixBuiltInVariablesRepository : IWixBuiltInVariablesRepository
    {
        [ImportingConstructor]
        public WixBuiltInVariablesRepository(IEngine engine)
        {
            // Each name must match the engine's built-in variable name exactly. The wrapper type
            // follows the variable's kind: string, number or version.
            ProgramFiles64Folder = new WixStringVariable(engine, "ProgramFiles64Folder");
            SystemLanguageId = new WixNumericVariable(engine, "SystemLanguageId");
            WixBundleLog = new WixStringVariable(engine, "WixBundleLog");
            WixBundleName = new WixStringVariable(engine, "WixBundleName");
            WixBundleInstalled = new WixNumericVariable(engine, "WixBundleInstalled");
            WixBundleVersion = new WixVersionVariable(engine, "WixBundleVersion");
        }

        public WixStringVariable ProgramFiles64Folder { get; }

        public WixNumericVariable SystemLanguageId { get; }

        public WixStringVariable WixBundleLog { get; }

        public WixStringVariable WixBundleName { get; }

        public WixNumericVariable WixBundleInstalled { get; }

        public WixVersionVariable WixBundleVersion { get; }
    }
}
