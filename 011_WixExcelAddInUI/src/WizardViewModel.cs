/*
 * Holds the wizard's shared state: the current page and its view, the back-navigation stack, the
 * Next and Previous flags and the window and pause states. Forward moves push the current page
 * type and back moves pop it, and GoToPage resolves the new view from the export provider by the
 * page type's name. PlanLaunchAction and then ApplyAction pass the install to the engine.
 * ApplyAction marks the applying state, which RequestCancellation reads to turn a window close
 * into a cancel request. Each change made through SetProperty is written to the engine log.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.IO;
using System.Linq;
using System.Net.Cache;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Imaging;
using Prism.Mvvm;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI
{
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class WizardViewModel : BindableBase
    {
        private readonly IInteractionService _interactionService;
        private readonly IEngine _engine;
        private readonly ExportProvider _exportProvider;
        private readonly NavigationHelper _navigationHelper;
        private readonly IContextHelper _contextHelper;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;
        private readonly WixCustomVariablesRepository _wixCustomVariablesRepository;

        /// <summary>
        /// Holds the page types already left, most recent on top; GoToNextPage pushes and
        /// GoToPreviousPage pops.
        /// </summary>
        private readonly Stack<PageType> _breadcrumb = new Stack<PageType>();
        private PageType _currentPageType;
        private UIElement _currentPageView;
        private Visibility _windowVisibility;
        private bool _pauseInstallation;

        [ImportingConstructor]
        public WizardViewModel(IInteractionService interactionService, IEngine engine, 
            ExportProvider exportProvider, NavigationHelper navigationHelper, 
            IContextHelper contextHelper, IWixBuiltInVariablesRepository wixBuiltInVariablesRepository, WixCustomVariablesRepository wixCustomVariablesRepository)
        {
            _interactionService = interactionService;
            _engine = engine;
            _exportProvider = exportProvider;
            _navigationHelper = navigationHelper;
            _contextHelper = contextHelper;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
            _wixCustomVariablesRepository = wixCustomVariablesRepository;
            ProductLogo = GetProductLogoImage();
        }

        public BitmapImage ProductLogo { get; }
        public ProgressEntry Progress { get; } = new ProgressEntry();
        /// <summary>
        /// Computed on each read from the navigation helper and the current page, and raises no
        /// change notification of its own.
        /// </summary>
        public PageType NextPageType => _navigationHelper.GetNextPageOrDefault(CurrentPageType);

        public PageType CurrentPageType
        {
            get => _currentPageType;
            set => SetProperty(ref _currentPageType, value);
        }

        public UIElement CurrentPageView
        {
            get => _currentPageView;
            set => SetProperty(ref _currentPageView, value);
        }

        public Visibility WindowVisibility
        {
            get => _windowVisibility;
            set => SetProperty(ref _windowVisibility, value);
        }

        public bool PauseInstallation
        {
            get => _pauseInstallation;
            set => SetProperty(ref _pauseInstallation, value);
        }

        public string InstallerWindowTitle => (string)_wixCustomVariablesRepository.InstallerWindowTitle;

        /// <summary>
        /// The flag is stored in the context helper; a change notification is raised only when the
        /// value really changes.
        /// </summary>
        public bool NextEnabled
        {
            get => _contextHelper.NextEnabled;

            set
            {
                if (_contextHelper.NextEnabled == value)
                {
                    return;
                }

                _contextHelper.NextEnabled = value;
                OnPropertyChanged(new PropertyChangedEventArgs(nameof(NextEnabled)));
            }
        }

        public bool PreviousEnabled
        {
            get => _contextHelper.PreviousEnabled;

            set
            {
                if (_contextHelper.PreviousEnabled == value)
                {
                    return;
                }

                _contextHelper.PreviousEnabled = value;
                OnPropertyChanged(new PropertyChangedEventArgs(nameof(PreviousEnabled)));
            }
        }

        public void GoToNextPage(PageType pageType)
        {
            // Ignoring the current page stops the same page from being pushed onto the breadcrumb
            // twice.
            if (pageType == CurrentPageType)
            {
                return;
            }

            _breadcrumb.Push(CurrentPageType);
            GoToPage(pageType);
        }

        public void GoToPreviousPage()
        {
            if (!_breadcrumb.Any())
            {
                _engine.LogError($"Navigation to previous requested from page {CurrentPageType} but breadcrumb is empty.");
                return;
            }

            // The entry is popped before it is checked, so a Welcome or Progress entry is dropped
            // and logged, and those pages can never be returned to.
            var previousPageType = _breadcrumb.Pop();
            if (previousPageType == PageType.WelcomePage || previousPageType == PageType.ProgressPage)
            {
                _engine.LogError($"Invalid navigation to previous requested from page {CurrentPageType} to page {previousPageType}.");
                return;
            }

            GoToPage(previousPageType);
        }

        public void PlanLaunchAction()
        {
            _engine.LogDebug($"Planning action with {_contextHelper.LaunchAction}");

            // An update-replace launch is planned as a plain Install; every other action is
            // planned as it stands.
            if (_contextHelper.LaunchAction == LaunchAction.UpdateReplace)
            {
                _engine.Plan(LaunchAction.Install);
            }
            else
            {
                _engine.Plan(_contextHelper.LaunchAction);
            }
        }

        public void ApplyAction()
        {
            _engine.LogInformation("ApplyAction called.");
            // The state is set before Apply so that a close request made during the install is
            // routed to the cancel flag.
            _contextHelper.BurnInstallationState = BurnInstallationState.ApplyingInstall;
            _engine.Apply(_interactionService.RootWindowHandle);
        }

        /// <summary>
        /// Returns true only when the user confirms and no install is being applied; during an
        /// apply it sets CancelRequested and returns false so that the window stays open.
        /// </summary>
        public bool RequestCancellation()
        {
            if(ShowCancelDialog() != MessageBoxResult.Yes)
            {
                return false;
            }

            if (_contextHelper.BurnInstallationState == BurnInstallationState.ApplyingInstall)
            {
                _contextHelper.CancelRequested = true;
                return false;
            }

            return true;
        }

        private BitmapImage GetProductLogoImage()
        {
            var logo = new BitmapImage();
            logo.BeginInit();
            // Bypassing the caches and loading fully at EndInit reads the file fresh from disk and
            // leaves it unlocked; the path is relative to the execution directory.
            logo.UriCachePolicy = new RequestCachePolicy(RequestCacheLevel.BypassCache);
            logo.CacheOption = BitmapCacheOption.OnLoad;
            logo.CreateOptions = BitmapCreateOptions.IgnoreImageCache;
            logo.UriSource = new Uri(System.IO.Path.Combine(_contextHelper.ExecutionDirectory, "image/product_logo.png"));
            logo.EndInit();
            return logo;
        }

        private MessageBoxResult ShowCancelDialog()
        {
            var wixBundleName = _wixBuiltInVariablesRepository.WixBundleName;
            var message = string.Format(Localisation.CancelDialogBody, wixBundleName);
            var title = string.Format(Localisation.CancelDialogTitle, wixBundleName);
            
            // PauseInstallation is true only while the confirm dialog is open.
            PauseInstallation = true;
            var result = _interactionService.ShowConfirmDialog(message, title);
            PauseInstallation = false;

            return result;
        }

        protected override bool SetProperty<T>(ref T storage, T value, [System.Runtime.CompilerServices.CallerMemberName] string propertyName = null)
        {
            // Each SetProperty call goes through Prism's overload with an on-changed callback, so
            // only real changes are logged, with the property name and new value.
            return SetProperty(ref storage, value, () => LogPropertyUpdate(propertyName, value), propertyName);
        }

        private void LogPropertyUpdate<T>(string propertyName, T value)
        {
            _engine.LogInformation($"Property {propertyName} changed: {value}");
        }
        public void LogError(string error)
        {
            _engine.LogError(error);
        }

        private void GoToPage(PageType pageType)
        {
            // Logged before the switch, so CurrentPageType still names the page being left.
            _engine.LogInformation($"Switching to {pageType} from {CurrentPageType}");

            _interactionService.RunAsync(() =>
            {
                CurrentPageType = pageType;
                // The contract name is the enum name, so PageType.WelcomePage resolves the view
                // exported as "WelcomePage"; a page type with no matching export throws here.
                CurrentPageView = _exportProvider.GetExportedValue<UserControl>(pageType.ToString());
            });
        }
    }
}
