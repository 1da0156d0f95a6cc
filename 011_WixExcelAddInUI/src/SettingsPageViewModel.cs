/*
 * Drives the settings page of the add-in setup wizard, which collects the install folder, the web
 * server URL and the single- or multi-tenant application type. The three values are not held here:
 * the properties read through to the injected custom-variables repository. On an update-replace
 * launch the constructor reloads earlier values from a local-machine registry key, and otherwise
 * it proposes a URL on port 81 of this machine. The browse command opens a folder dialog through
 * RunLongRunningTask. ValidatePage checks the required fields, appends a trailing backslash to the
 * folder and pattern-checks it; for a multi-tenant setup it then probes the server's health-check
 * endpoint and warns when the server does not answer.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.IO;
using System.Linq;
using System.Net;
using System.Threading.Tasks;
using System.Windows;
using Ookii.Dialogs.Wpf;
using Prism.Commands;
using WixToolset.BootstrapperApplicationApi;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Input;
using System.Windows.Controls;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI
{
    /// <summary>
    /// NonShared means the container builds a new instance for each import, so values that must
    /// outlive one instance stay in the repository.
    /// </summary>
    [Export]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public class SettingsPageViewModel : PageViewModel
    {
        private readonly IRepositoryUtilities _repositoryUtilities;
        private readonly IComponentsMonitor _componentsMonitor;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;
        /// <summary>
        /// Holds the state behind InstallFolder, WebServerUrl and ApplicationType, which the other
        /// pages can reach through the same repository type.
        /// </summary>
        private readonly WixCustomVariablesRepository _wixCustomVariablesRepository;
        
        [ImportingConstructor]
        public SettingsPageViewModel(WizardViewModel wizardViewModel, IEngine engine, IContextHelper contextHelper, IInteractionService interactionService, 
            IExcelAddinRegistryUtilities registryUtilities, IRepositoryUtilities repositoryUtilities, IComponentsMonitor componentsMonitor, 
            IWixBuiltInVariablesRepository wixBuiltInVariablesRepository, WixCustomVariablesRepository wixCustomVariablesRepository)
            : base(wizardViewModel, engine, contextHelper, interactionService)
        {
            // registryUtilities is used only inside this constructor and is never stored, so it is
            // checked here before the update-replace branch reads from it.
            if (registryUtilities == null)
            {
                throw new ArgumentNullException(nameof(registryUtilities));
            }

            _repositoryUtilities = repositoryUtilities;
            _componentsMonitor = componentsMonitor;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
            _wixCustomVariablesRepository = wixCustomVariablesRepository;
            CanCancel = true;
            CanGoToPreviousPage = true;
            CanGoToNextPage = true;

            if (ContextHelper.LaunchAction == LaunchAction.UpdateReplace)
            {
                InstallFolder = registryUtilities.GetLocalMachineRegistryValue(@"SOFTWARE\Dratalia Software Inc.\Excel Add-in", "InstallFolder");
                WebServerUrl = registryUtilities.GetLocalMachineRegistryValue(@"SOFTWARE\Dratalia Software Inc.\Excel Add-in", "WebServerUrl");
                // A missing ApplicationType registry value comes back as null and falls back to
                // "SingleTenant"; the folder and URL values get no fallback.
                ApplicationType = registryUtilities.GetLocalMachineRegistryValue(@"SOFTWARE\Dratalia Software Inc.\Excel Add-in", "ApplicationType") ?? "SingleTenant";
            }
            else
            {
                WebServerUrl = $"http://{Dns.GetHostName()}:81/";
            }

            // This runs on both launch paths, so a registry value and the repository default both
            // go through ResolveWixVariable with the 64-bit Program Files folder.
            InstallFolder = InstallFolder.ResolveWixVariable(_wixBuiltInVariablesRepository.ProgramFiles64Folder);

            InstallFolderBrowseCommand = new DelegateCommand(() => RunLongRunningTask(SelectInstallFolder, Localisation.Loading), () => { return true; });
            // Any radio button not named "rbSingleTenant" selects "MultiTenant", so the XAML
            // button names must match this literal.
            MultitenantSelectionCheckBoxCommand = new DelegateCommand<RadioButton>(x => { ApplicationType = x.Name != "rbSingleTenant" ? "MultiTenant" : "SingleTenant"; });

            HeaderText = "SettingsPage_HeaderText";
        }

        public ICommand InstallFolderBrowseCommand { get; }

        public ICommand MultitenantSelectionCheckBoxCommand { get; }

        /// <summary>
        /// The getter reads the repository directly; the setter passes the repository's current
        /// value and the new value to the base SetProperty.
        /// </summary>
        public string InstallFolder
        {
            get => _wixCustomVariablesRepository.InstallFolder;
            set => SetProperty(_wixCustomVariablesRepository.InstallFolder, value);
        }

        public string WebServerUrl
        {
            get => _wixCustomVariablesRepository.WebServerUrl;
            set => SetProperty(_wixCustomVariablesRepository.WebServerUrl, value);
        }

        public string ApplicationType
        {
            get => _wixCustomVariablesRepository.ApplicationType;
            set => SetProperty(_wixCustomVariablesRepository.ApplicationType, value);
        }
        
        /// <summary>
        /// Runs as the long-running task started by the browse command; the dialog starts at the
        /// path that GetBrowserDialogInitialPath derives from the current folder.
        /// </summary>
        private void SelectInstallFolder(CancellationToken cancellationToken)
        {
            var folderDialog = new VistaFolderBrowserDialog
            {
                SelectedPath = _repositoryUtilities.GetBrowserDialogInitialPath(InstallFolder, null)
            };

            // Cancellation is checked before the modal dialog opens and again after it closes, so
            // a cancel during the dialog discards the chosen path.
            cancellationToken.ThrowIfCancellationRequested();
            if (folderDialog.ShowDialog() == true)
            {
                cancellationToken.ThrowIfCancellationRequested();
                var folderPath = folderDialog.SelectedPath;
                if (!folderPath.EndsWith($"{Path.DirectorySeparatorChar}{string.Empty}"))
                {
                    folderPath = Path.Combine(folderPath, string.Empty);
                }
                folderPath = Path.Combine(folderPath, string.Empty);
                InstallFolder = folderPath;
            }
        }

        /// <summary>
        /// Steps run in a fixed order: base errors, then required fields (which return at once),
        /// then folder normalisation and the path check, and only an error-free page goes on to the
        /// web server check.
        /// </summary>
        protected override List<string> ValidatePage(CancellationToken cancellationToken)
        {
            var errors = base.ValidatePage(cancellationToken);

            if(!ValidateRequiredParameters())
            {
                errors.Add(Localisation.ErrorMessage_Parameters);
                return errors;
            }

            cancellationToken.ThrowIfCancellationRequested();
            // The trailing separator is written back to the repository, so "C:\Apps" becomes
            // "C:\Apps\", while "D:/x/" is kept as it is.
            InstallFolder = InstallFolder.EndsWith("\\") || InstallFolder.EndsWith("/") ? InstallFolder : $"{InstallFolder}\\";

            // The pattern is not anchored and needs only a drive letter, a colon and a slash or
            // backslash somewhere in the text, so "C:\My Apps\" passes but "Apps\" fails.
            if (!ValidatePath(InstallFolder))
            {
                errors.Add(string.Format(Localisation.ErrorMessage_InvalidPath, InstallFolder));
            }

            if (errors.Any())
            {
                return errors;
            }

            cancellationToken.ThrowIfCancellationRequested();
            // Only multi-tenant setups call the server, and an unreachable server shows a notice
            // without adding an error, so the page can still advance.
            if (ApplicationType == "MultiTenant")
            {
                WarmUpWebServer();
            }

            return errors;
        }

        private bool ValidateRequiredParameters()
        {
            // The folder is always required; the URL is required only for "MultiTenant", so a
            // single-tenant setup with an empty URL passes.
            if(string.IsNullOrEmpty(InstallFolder) || (string.IsNullOrEmpty(WebServerUrl) && ApplicationType == "MultiTenant"))
            {
                return false;
            }

            return true;
        }

        private bool ValidatePath(string path)
        {
            var regex = new Regex("[a-zA-Z]:[\\\\\\/](?:[a-zA-Z0-9]+[\\\\\\/])*");
            return regex.IsMatch(path);
        }
        private void WarmUpWebServer()
        {
            var tasks = new List<Task<bool>>();

            WebServerUrl = WebServerUrl.EndsWith("/") ? WebServerUrl : $"{WebServerUrl}/";

            tasks.Add(_componentsMonitor.IsWebsiteReachable($"{WebServerUrl}api/HealthCheck", 5, 5, 10));

            var taskArr = tasks.ToArray();
            // Blocks the calling thread until the probe finishes; a faulted probe surfaces as an
            // AggregateException here, not as a false result.
            Task.WaitAll(taskArr);

            if (tasks.Where(x => !x.Result).ToList().Any())
            {
                InteractionService.ShowInformationDialog(Localisation.Confirmation_WebServerUnreachableDescription, Localisation.Confirmation_WebServerUnreachableTitle);
            }
        }
    }
}
