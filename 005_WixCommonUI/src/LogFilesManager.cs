/*
 * Saves the setup logs in three steps: check that the engine's bundle log exists, ask the user for
 * a folder on the UI thread, then copy the logs. Each step can end the run early. If the log is
 * missing, the method logs an error and opens no dialog. If the user cancels the dialog, it
 * returns quietly. Cancellation is checked before each copy.
 */
using System.ComponentModel.Composition;
using System.IO;
using System.Threading;
using Ookii.Dialogs.Wpf;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    /// <summary>
    /// Copies the setup logs to a folder the user picks: the bundle log and the package logs the
    /// engine writes beside it, which share its name as their prefix.
    /// </summary>
    [Export(typeof(ILogFilesManager))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class LogFilesManager : ILogFilesManager
    {
        private readonly IEngine _engine;
        private readonly IInteractionService _interactionService;
        private readonly IRepositoryUtilities _repositoryUtilities;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;

        [ImportingConstructor]
        public LogFilesManager(IEngine engine, IInteractionService interactionService,
            IRepositoryUtilities repositoryUtilities, IWixBuiltInVariablesRepository wixBuiltInVariablesRepository)
        {
            _engine = engine;
            _interactionService = interactionService;
            _repositoryUtilities = repositoryUtilities;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
        }

        public void SaveLogsToPath(string defaultPath, CancellationToken cancellationToken = default)
        {
            string bundleLog = _wixBuiltInVariablesRepository.WixBundleLog;
            if (string.IsNullOrEmpty(bundleLog) || !File.Exists(bundleLog))
            {
                _engine.LogError($"No setup log to save at '{bundleLog}'.");
                return;
            }

            // Run blocks until the dialog closes, so the value the closure sets is ready for the
            // null check below. A cancelled dialog leaves it null.
            string targetFolder = null;
            _interactionService.Run(() =>
            {
                // The dialog opens at defaultPath's nearest existing parent, or at its own default
                // when there is none.
                var dialog = new VistaFolderBrowserDialog { SelectedPath = _repositoryUtilities.GetBrowserDialogInitialPath(defaultPath) };
                if (dialog.ShowDialog() == true)
                {
                    targetFolder = dialog.SelectedPath;
                }
            });
            if (targetFolder == null)
            {
                return;
            }

            // For a bundle log named Setup.log the pattern is Setup*.log. This matches the log
            // itself and every package log written beside it with that prefix.
            string prefix = Path.GetFileNameWithoutExtension(bundleLog);
            foreach (string logFile in Directory.GetFiles(Path.GetDirectoryName(bundleLog), prefix + "*" + Path.GetExtension(bundleLog)))
            {
                // A cancellation between copies throws, and any files already copied stay in the
                // target folder.
                cancellationToken.ThrowIfCancellationRequested();
                File.Copy(logFile, Path.Combine(targetFolder, Path.GetFileName(logFile)), true);
            }
            _engine.LogInformation($"Setup logs saved to {targetFolder}");
        }
    }
}
