/*
 * Backs the first wizard page, which offers the installer languages, shows brand, version, release
 * and build numbers, and on uninstall asks for confirmation before moving on. A language choice is
 * saved to the custom-variables repository as a culture name and switches the culture that
 * ResourceHelper uses. The Shared policy keeps one instance for the whole run.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Globalization;
using System.Windows;
using System.Windows.Media.Imaging;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI
{
    /// <summary>
    /// Shared means every import gets the same instance, so a language choice stays on this object
    /// for the rest of the wizard.
    /// </summary>
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class WelcomePageViewModel : PageViewModel
    {
        private readonly ICultureHelper _cultureHelper;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;
        private readonly WixCustomVariablesRepository _wixCustomVariablesRepository;

        [ImportingConstructor]
        public WelcomePageViewModel(WizardViewModel wizardViewModel, IEngine engine, IContextHelper contextHelper, IInteractionService interactionService, 
            IImageLoader imageLoader, ICultureHelper cultureHelper, IWixBuiltInVariablesRepository wixBuiltInVariablesRepository, WixCustomVariablesRepository wixCustomVariablesRepository)
            : base(wizardViewModel, engine, contextHelper, interactionService)
        {
            _cultureHelper = cultureHelper;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
            _wixCustomVariablesRepository = wixCustomVariablesRepository;
            CanCancel = true;
            // This is the first page, so the back action is off.
            CanGoToPreviousPage = false;
            CanGoToNextPage = true;
            HeaderText = string.Empty;
            // With no image loader the image stays null.
            InstallImage = imageLoader?.LoadImage("image\\WelcomePageImage.png");
        }

        /// <summary>
        /// Lists the cultures that ICultureHelper finds for the Localisation resources.
        /// </summary>
        public IEnumerable<CultureInfo> Cultures => _cultureHelper.GetCultures(typeof(Localisation));

        public BitmapImage InstallImage { get; }

        public CultureInfo SelectedLanguage
        {
            get => ResourceHelper.Instance.CurrentCulture;
            set
            {
                // The culture name is saved before the resource culture changes; a null culture
                // saves a null name.
                SetProperty(_wixCustomVariablesRepository.InstallerLanguage, value?.Name);
                ResourceHelper.Instance.CurrentCulture = value;
            }
        }

        public string Brand => _wixCustomVariablesRepository.CurrentBrand;

        public string ProductVersion => _wixCustomVariablesRepository.ProductVersion;

        public string ReleaseNumber => _wixCustomVariablesRepository.ReleaseNumber;

        public string BuildVersion => _wixBuiltInVariablesRepository.WixBundleVersion;

        /// <summary>
        /// Only the uninstall action asks the user; every other launch action passes with true.
        /// </summary>
        protected override bool Confirmation()
        {
            if (ContextHelper.LaunchAction == LaunchAction.Uninstall)
            {
                var wixBundleName = _wixBuiltInVariablesRepository.WixBundleName;
                // The texts count the first task {0} out of the bundle's packages {1} and name the bundle {2}.
                var packageCount = PackageConfiguration.PackageList.Count;
                // With three packages in the list and a bundle named Setup, both texts are
                // formatted with 1, 3 and "Setup".
                var confirmationMessage = string.Format(Localisation.Confirmation_Uninstalling, 1, packageCount, wixBundleName);
                var confirmationTitle = string.Format(Localisation.Confirmation_UninstallingHeaderText, 1, packageCount, wixBundleName);
                if (InteractionService.ShowConfirmDialog(confirmationMessage, confirmationTitle) == MessageBoxResult.Yes)
                {
                    return true;
                }
                return false;
            }

            return true;
        }

    }
}
