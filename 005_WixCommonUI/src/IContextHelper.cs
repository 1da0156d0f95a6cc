/*
 * Declares the shared session state of a bootstrapper UI: launch action, install and update
 * states, apply status, cancel, restart and clean-install flags, navigation enablement, the
 * current package and bundles to upgrade. Components can read and write this one common context.
 */
using System.Collections.Generic;

using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public interface IContextHelper
    {
        int ApplyStatus { get; set; }

        BootstrapperUpdateState BootstrapperUpdateState { get; set; }

        BurnInstallationState BurnInstallationState { get; set; }

        bool CancelRequested { get; set; }

        bool CleanInstall { get; set; }

        string CurrentPackage { get; set; }

        /// <summary>
        /// This is the only member without a setter, so callers can read the execution directory
        /// but cannot replace it.
        /// </summary>
        string ExecutionDirectory { get; }

        LaunchAction LaunchAction { get; set; }

        List<string> RelatedBundlesToUpgrade { get; set; }

        bool RestartRequired { get; set; }

        bool RestartConfirmed { get; set; }

        VersionStatus VersionStatus { get; set; }

        bool NextEnabled { get; set; }

        bool PreviousEnabled { get; set; }

        bool LegacyPackageDetected { get; set; }
    }
}
