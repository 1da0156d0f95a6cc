/*
 * Runs at the start of detection. It sets the context state to Detecting and chooses a first
 * launch action from whether the bundle is already installed: Install when absent, Uninstall when
 * present. For an installed bundle, it also restores the resource culture from the language stored
 * under the add-in's registry key. It then writes a localized line to the console logger naming
 * the action, brand, product version, release number and bundle version.
 */
using System;
using System.ComponentModel.Composition;
using System.Globalization;

using WixToolset.BootstrapperApplicationApi;

using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

[Export(typeof(IEventHandler<DetectBeginEventArgs>))]
[PartCreationPolicy(CreationPolicy.Shared)]
public class DetectBeginEventHandler : IEventHandler<DetectBeginEventArgs>
{
    private readonly IConsoleLogger _consoleLogger;
    private readonly IContextHelper _contextHelper;
    private readonly ICultureHelper _cultureHelper;
    private readonly IExcelAddinRegistryUtilities _registryUtilities;
    private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;
    private readonly WixCustomVariablesRepository _wixCustomVariablesRepository;

    [ImportingConstructor]
    public DetectBeginEventHandler(
        IConsoleLogger consoleLogger,
        IContextHelper contextHelper,
        ICultureHelper cultureHelper,
        IExcelAddinRegistryUtilities registryUtilities,
        IWixBuiltInVariablesRepository wixBuiltInVariablesRepository,
        WixCustomVariablesRepository wixCustomVariablesRepository)
    {
        _contextHelper = contextHelper;
        _consoleLogger = consoleLogger;
        _cultureHelper = cultureHelper;
        _registryUtilities = registryUtilities;
        _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
        _wixCustomVariablesRepository = wixCustomVariablesRepository;
    }

    public void Handle(IBootstrapperCommand command, IEngine engine, DetectBeginEventArgs args)
    {
        if (command == null)
        {
            throw new ArgumentNullException(nameof(command));
        }
        if (engine == null)
        {
            throw new ArgumentNullException(nameof(engine));
        }
        if (args == null)
        {
            throw new ArgumentNullException(nameof(args));
        }
        engine.LogDebug("Bootstrapper event DetectBegin");
        _contextHelper.BurnInstallationState = BurnInstallationState.Detecting;
        // Zero or any negative value counts as absent; any positive value counts as present.
        if (_wixBuiltInVariablesRepository.WixBundleInstalled <= 0)
        {
            engine.LogInformation("Bootstrapper Detect resulted in DetectedAbsent");
            // This action is provisional; DetectCompleteEventHandler can overwrite it for an older
            // installed version or with the command's own action.
            _contextHelper.LaunchAction = LaunchAction.Install;
        }
        else
        {
            engine.LogInformation("Bootstrapper Detect resulted in DetectedPresent");
            _contextHelper.LaunchAction = LaunchAction.Uninstall;
            SetInstallerLanguage();
        }

        WriteLaunchActionInConsole();
    }

    private void SetInstallerLanguage()
    {
        var installerLanguage = _registryUtilities.GetLocalMachineRegistryValue(RegistryConstants.EXCELADDIN_SUBKEY, RegistryConstants.EXCELADDIN_LANGUAGE_KEY);
        // A stored value such as "fr" becomes a CultureInfo for French. A missing value falls back
        // to the current UI culture. A name the CultureInfo constructor does not recognise throws
        // CultureNotFoundException.
        var localMachineCultureInfo = installerLanguage is not null ? new CultureInfo(installerLanguage) : CultureInfo.CurrentUICulture;
        // The candidate culture is passed, together with the Localisation type, to the culture
        // helper, and whatever it returns becomes the resource culture.
        ResourceHelper.Instance.CurrentCulture = _cultureHelper.GetAvailableCultureOrDefault(localMachineCultureInfo, typeof(Localisation));
    }

    private void WriteLaunchActionInConsole()
    {
        var drataliaExcelAddinVersion = $"{_wixCustomVariablesRepository.CurrentBrand} Excel Add-in {_wixCustomVariablesRepository.ProductVersion} Release {_wixCustomVariablesRepository.ReleaseNumber} ({_wixBuiltInVariablesRepository.WixBundleVersion})";
        // An action other than these three gives an empty string, so only the newline is written.
        var launchAction = _contextHelper.LaunchAction switch
        {
            LaunchAction.Install => string.Format(Localisation.ProgressPage_ProgressExecuteInstallEntryText, drataliaExcelAddinVersion),
            LaunchAction.UpdateReplace => string.Format(Localisation.ProgressPage_ProgressExecuteUpdateEntryText, drataliaExcelAddinVersion),
            LaunchAction.Uninstall => string.Format(Localisation.ProgressPage_ProgressExecuteUninstallEntryText, drataliaExcelAddinVersion),
            _ => string.Empty,
        };
        _consoleLogger.WriteLog($"{launchAction}\n");
    }
}
