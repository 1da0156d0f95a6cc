/*
 * View model for the finish page shown when an installation, update or removal fails or is
 * cancelled. It picks the error text from the shared context and lets the user save the logs into
 * the install folder, open a localised FAQ link, or exit. Navigation is fixed to exit only, with
 * no back and no cancel.
 */
using System.ComponentModel.Composition;
using System.Windows.Input;
using System.Windows.Media.Imaging;
using Prism.Commands;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;
using File = System.IO.File;
using System.Diagnostics;

namespace Wix.ExcelAddIn.UI
{
    [Export]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public class FinishErrorPageViewModel : PageViewModel
    {
        private readonly ILogFilesManager _logFilesManager;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;

        [ImportingConstructor]
        public FinishErrorPageViewModel(WizardViewModel wizardViewModel,
            IEngine engine,
            IContextHelper contextHelper,
            IInteractionService interactionService,
            IImageLoader imageLoader,
            ILogFilesManager logFilesManager,
            IWixBuiltInVariablesRepository wixBuiltInVariablesRepository,
            WixCustomVariablesRepository wixCustomVariablesRepository)
            : base(wizardViewModel, engine, contextHelper, interactionService)
        {
            _logFilesManager = logFilesManager;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;

            CanCancel = false;
            CanGoToPreviousPage = false;
            CanGoToNextPage = true;
            NextButtonText = "FinishPage_ExitButtonText";
            HeaderText = string.Empty;

            // Next closes the bootstrapper application through the interaction service and is
            // always enabled.
            NextPageCommand = new DelegateCommand(() => InteractionService.Shutdown(null), () => true);

            // The custom variables repository is not stored in a field; the lambda captures the
            // parameter and reads InstallFolder only when the command runs.
            SaveLogFilesCommand = new DelegateCommand<System.Windows.Controls.Button>(
                x =>
                {
                    RunLongRunningTask(
                        t =>
                        {
                            // The log should be in the installation folder 
                            _logFilesManager.SaveLogsToPath(wixCustomVariablesRepository.InstallFolder, t);
                        }, Localisation.Loading);
                });

            ConsultFAQCommand = new DelegateCommand<System.Windows.Controls.Button>(
                x =>
                {
                    var url = Localisation.FinishErrorPage_FAQUrl;
                    var startInfo = new ProcessStartInfo
                    {
                        FileName = url,
                        UseShellExecute = true,
                        Verb = "open"
                    };

                    // Opening the link through the shell lets the system's default handler launch
                    // it. Any failure, such as having no registered handler, is logged to the
                    // engine log and shown in a dialog instead of escaping the command.
                    try
                    {
                        Process.Start(startInfo);
                    }
                    catch
                    {
                        Engine.LogError("The url is not reachable. Url: " + url);
                        InteractionService.ShowErrorDialog("The url " + url + " is not reachable.", "Error");
                    }
                });

            // Stays null when no image loader is injected.
            FinalErrorImage = imageLoader?.LoadImage(@"image\FinishErrorPageImage.png");
        }

        public BitmapImage FinalErrorImage { get; }

        public ICommand SaveLogFilesCommand { get; }

        public ICommand ConsultFAQCommand { get; }

        /// <summary>
        /// Checked on every read, so it reflects whether the bundle log file exists at that moment.
        /// </summary>
        public bool IsLogReachable => File.Exists(_wixBuiltInVariablesRepository.WixBundleLog);

        public string ErrorMessage
        {
            get
            {
                // Cancellation takes precedence over the apply status. A cancelled run shows the
                // cancel text for its launch action: for example, Uninstall gives the
                // uninstallation-cancelled text, and any unlisted action gives the generic one.
                if (ContextHelper.CancelRequested)
                {
                    switch (ContextHelper.LaunchAction)
                    {
                        case LaunchAction.Install:
                            return Localisation.FinishErrorPage_FinishErrorInstallationCanceled;

                        case LaunchAction.UpdateReplace:
                            return Localisation.FinishErrorPage_FinishErrorUpdateCanceled;

                        case LaunchAction.Uninstall:
                            return Localisation.FinishErrorPage_FinishErrorUninstallationCanceled;

                        default:
                            return Localisation.FinishErrorPage_FinishErrorCanceled;
                    }
                }
                // Otherwise, a status that InstallerErrorCodes recognises as another installation
                // already running gets its own text; every other failure falls back to the generic
                // message.
                if (InstallerErrorCodes.IsMsiAlreadyRunning(ContextHelper.ApplyStatus))
                {
                    return Localisation.Error_MsiAlreadyRunning;
                }
                return Localisation.FinishErrorPage_Oops;
            }
        }
    }
}
