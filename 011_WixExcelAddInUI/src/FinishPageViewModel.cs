/*
 * View model for the finish page after a successful run. It exposes the brand, launch action,
 * final animation path and log availability for binding, and lets the user save the logs into the
 * install folder. On exit it asks for a restart when the context requires one.
 */
using System.ComponentModel.Composition;
using System.Windows;
using System.Windows.Input;
using Prism.Commands;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;
using File = System.IO.File;

namespace Wix.ExcelAddIn.UI
{
    [Export]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public class FinishPageViewModel : PageViewModel
    {
        private readonly ILogFilesManager _logFilesManager;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;
        private readonly WixCustomVariablesRepository _wixCustomVariablesRepository;

        [ImportingConstructor]
        public FinishPageViewModel(WizardViewModel wizardViewModel,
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
            _wixCustomVariablesRepository = wixCustomVariablesRepository;

            CanCancel = false;
            CanGoToPreviousPage = false;
            CanGoToNextPage = true;
            // Both the back and next buttons are labelled with the exit resource key.
            BackButtonText = "FinishPage_ExitButtonText";
            NextButtonText = "FinishPage_ExitButtonText";
            HeaderText = string.Empty;

            NextPageCommand = new DelegateCommand(() =>
            {
                // The confirm dialog appears only when a restart is required. A Yes records the
                // confirmation in RestartConfirmed, and shutdown follows whatever the answer.
                if (ContextHelper.RestartRequired &&
                    InteractionService.ShowConfirmDialog(Localisation.FinishPage_RebootRequiredText,
                        Localisation.FinishPage_RebootRequiredTitle) == MessageBoxResult.Yes)
                {
                    ContextHelper.RestartConfirmed = true;
                }
                InteractionService.Shutdown(null);
            }, () => true);

            SaveLogFilesCommand = new DelegateCommand<System.Windows.Controls.Button>(
                x =>
                {
                    RunLongRunningTask(
                        t =>
                        {
                            // The log should be in the installation folder 
                            _logFilesManager.SaveLogsToPath(_wixCustomVariablesRepository.InstallFolder, t);
                        }, Localisation.Loading);
                });

            // GetGifFullPath yields a path string rather than a loaded image, unlike the error
            // page; the value is null when no loader is injected.
            FinalImage = imageLoader?.GetGifFullPath(@"image\FinishPageImage.gif");
        }

        public string FinalImage { get; }

        public ICommand SaveLogFilesCommand { get; }

        public ICommand BrowseDrataliaCommand { get; }

        public LaunchAction LaunchAction => ContextHelper.LaunchAction;

        /// <summary>
        /// Converted from the shared CurrentBrand variable wrapper to a string on each read.
        /// </summary>
        public string Brand => _wixCustomVariablesRepository.CurrentBrand;

        /// <summary>
        /// Re-evaluated on each read, as on the error page.
        /// </summary>
        public bool IsLogReachable => File.Exists(_wixBuiltInVariablesRepository.WixBundleLog);
    }
}
