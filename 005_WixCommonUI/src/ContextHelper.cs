/*
 * Shared MEF part that holds the installer's run state, such as launch action, update state,
 * cancel and restart flags and the current package, so every part that imports it reads and
 * changes the same values. The navigation flags start enabled and the update state starts as
 * Initializing.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.IO;
using System.Reflection;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    [Export(typeof(IContextHelper))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class ContextHelper : IContextHelper
    {
        public BootstrapperUpdateState BootstrapperUpdateState { get; set; } = BootstrapperUpdateState.Initializing;

        public List<string> RelatedBundlesToUpgrade { get; set; } = [];

        public bool NextEnabled { get; set; } = true;

        public bool PreviousEnabled { get; set; } = true;

        [ImportingConstructor]
        public ContextHelper()
        {
            var executingAssembly = Assembly.GetExecutingAssembly();
            // Computed once from this assembly's file location, so it names the folder that the
            // library was loaded from.
            ExecutionDirectory = Path.GetDirectoryName(executingAssembly.Location);
        }

        public int ApplyStatus { get; set; }

        public BurnInstallationState BurnInstallationState { get; set; }

        public bool CancelRequested { get; set; }

        public bool CleanInstall { get; set; }

        public string CurrentPackage { get; set; }

        public string ExecutionDirectory { get; }

        public LaunchAction LaunchAction { get; set; }

        public bool RestartRequired { get; set; }

        public bool RestartConfirmed { get; set; }

        public VersionStatus VersionStatus { get; set; }

        public bool LegacyPackageDetected { get; set; }
    }
}
