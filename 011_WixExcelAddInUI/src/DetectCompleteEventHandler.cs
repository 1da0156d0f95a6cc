/*
 * Completes detection in two stages. First it evaluates each launch condition with the engine and
 * stops at the first failure, showing a dialog, writing the message and shutting down with 1602.
 * It then lets the package strategy add detection details and branches on the context's version
 * status. A newer or identical installed version is refused, and an older one is upgraded only
 * after the user confirms. Any other status plans an uninstall for a clean install, opens the
 * welcome page for suitable interactive runs, or plans the command's own action. When the UI is
 * visible, UI and planning calls go through the interaction service.
 */
using System;
using System.ComponentModel.Composition;
using System.Globalization;

using WixToolset.BootstrapperApplicationApi;

using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

[Export(typeof(IEventHandler<DetectCompleteEventArgs>))]
[PartCreationPolicy(CreationPolicy.Shared)]
public class DetectCompleteEventHandler : IEventHandler<DetectCompleteEventArgs>
{
    private readonly IContextHelper _contextHelper;
    private readonly IInteractionService _interactionService;
    private readonly IPackageInstallationStrategy _packageInstallationStrategy;
    private readonly IRegistryUtilities _registryUtilities;
    private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;
    private readonly WizardViewModel _wizardViewModel;
    private readonly IConsoleLogger _consoleLogger;

    [ImportingConstructor]
    public DetectCompleteEventHandler(
        IContextHelper contextHelper,
        IInteractionService interactionService,
        IPackageInstallationStrategy packageInstallationStrategy,
        IRegistryUtilities registryUtilities,
        IWixBuiltInVariablesRepository wixBuiltInVariablesRepository,
        WizardViewModel wizardViewModel,
        IConsoleLogger consoleLogger)
    {
        _contextHelper = contextHelper;
        _interactionService = interactionService;
        _packageInstallationStrategy = packageInstallationStrategy;
        _registryUtilities = registryUtilities;
        _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
        _wizardViewModel = wizardViewModel;
        _consoleLogger = consoleLogger;
    }

    public void Handle(IBootstrapperCommand command, IEngine engine, DetectCompleteEventArgs args)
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
        // The bundle name is read once and used as the {0} argument in every message and title
        // below.
        var wixBundleName = _wixBuiltInVariablesRepository.WixBundleName;
        // Shutdown is requested inside the loop and the handler returns, so later conditions and
        // the code after the loop do not run.
        foreach (var condition in LaunchCondition.Conditions)
        {
            // A condition the engine evaluates to false counts as failed; for example, a
            // not-installed bundle on an OS below version 10 fails the single shown condition.
            if (!engine.EvaluateCondition(condition.ConditionValue))
            {
                engine.LogInformation("Unsupported Os.");
                var message = string.Format(condition.ConditionMessage, wixBundleName);
                var title = string.Format(condition.ConditionTitle, wixBundleName);
                _interactionService.ShowErrorDialog(message, title);
                _consoleLogger.WriteLog(message);
                // This uses the same exit code as the refused-version and declined-upgrade paths.
                _interactionService.Shutdown(1602);
                return;
            }
        }

        engine.LogDebug("Bootstrapper event DetectComplete");
        // The shown PackageInstallationStrategy implements this as an empty method. It runs before
        // VersionStatus is read, so an override can still affect the switch below.
        _packageInstallationStrategy.DetectAdditionalInformation();
        switch (_contextHelper.VersionStatus)
        {
            // A downgrade is refused with a desktop dialog and exit code 1602; nothing is planned.
            case VersionStatus.NewerAlreadyInstalled:
                _contextHelper.BurnInstallationState = BurnInstallationState.Detecting;
                engine.LogError("An attempt to downgrade the application was made since a newer version of the application already exists.", null);
                _interactionService.ShowErrorDialogOnDesktop(
                    string.Format(Localisation.BootstrapperManager_NewerVersionInstalledMessage, wixBundleName),
                    string.Format(Localisation.BootstrapperManager_NewerVersionInstalledTitle, wixBundleName));
                _interactionService.Shutdown(1602);
                break;

            // Installing the same version again is refused in the same way rather than offered as
            // a modify.
            case VersionStatus.Current:
                _contextHelper.BurnInstallationState = BurnInstallationState.Detecting;
                engine.LogError("An attempt to modify the application was made since the same version of the application already exists.", null);
                _interactionService.ShowErrorDialogOnDesktop(
                    string.Format(Localisation.BootstrapperManager_SameVersionInstalledMessage, wixBundleName),
                    string.Format(Localisation.BootstrapperManager_SameVersionInstalledTitle, wixBundleName));
                _interactionService.Shutdown(1602);
                break;

            case VersionStatus.OlderInstalled:
                _contextHelper.BurnInstallationState = BurnInstallationState.Detecting;
                engine.LogInformation("An attempt to upgrade the application was made since an older version of the application already exists.");
                // Only an explicit No aborts; any other dialog result continues with the upgrade.
                if (_interactionService.ShowConfirmDialogOnDesktop(
                    string.Format(Localisation.BootstrapperManager_OlderVersionInstalledMessage, wixBundleName),
                    string.Format(Localisation.BootstrapperManager_OlderVersionInstalledTitle, wixBundleName)) == System.Windows.MessageBoxResult.No)
                {
                    _interactionService.Shutdown(1602);
                    break;
                }
                // Unlike DetectBeginEventHandler, this falls back to "en" when no language is
                // stored and uses the culture name directly, without the culture helper.
                SetInstallerLanguage();
                // The add-in key existing with no Version value gives Install. The key missing, or
                // holding a Version value, gives UpdateReplace.
                _contextHelper.LaunchAction = _registryUtilities.LocalMachineRegistryKeyExists(RegistryConstants.EXCELADDIN_SUBKEY) &&
                _registryUtilities.GetLocalMachineRegistryValue(RegistryConstants.EXCELADDIN_SUBKEY, "Version") is null
                    ? LaunchAction.Install
                    : LaunchAction.UpdateReplace;
                // With the UI visible, the wizard starts at the welcome page; otherwise the action
                // chosen above is planned immediately.
                if (command.IsUIVisible())
                {
                    _interactionService.Run(GoToFirstPage);
                }
                else
                {
                    _wizardViewModel.PlanLaunchAction();
                }
                break;

            default:
                // CleanInstall is set by DetectPackageCompleteEventHandler; in that case uninstall
                // is planned directly with the engine, skipping the wizard.
                if (_contextHelper.CleanInstall)
                {
                    engine.Plan(LaunchAction.Uninstall);
                }
                else if (command.IsInteractive() && (command.Resume == ResumeType.None || command.Resume == ResumeType.Arp || command.Resume == ResumeType.Reboot))
                {
                    // Interactive runs that are fresh, started from ARP, or resumed after a reboot
                    // start at the welcome page; other resume types fall through to planning.
                    _interactionService.Run(GoToFirstPage);
                }
                else
                {
                    // The remaining cases are non-interactive runs or interactive runs with
                    // another resume type, and both plan the command's action.
                    engine.LogInformation($"Wix bootstrapper detect complete, resume: {command.Resume}, launch action: {command.Action}!");
                    if (command.IsUIVisible())
                    {
                        _interactionService.Run(() => PlanAction(command));
                    }
                    else
                    {
                        PlanAction(command);
                    }
                }
                break;
        }
    }

    private void PlanAction(IBootstrapperCommand command)
    {
        // The command's requested action replaces the one chosen in DetectBeginEventHandler before
        // the wizard plans it.
        _contextHelper.LaunchAction = command.Action;
        _wizardViewModel.PlanLaunchAction();
    }

    private void SetInstallerLanguage()
    {
        var installerLanguage = _registryUtilities.GetLocalMachineRegistryValue(RegistryConstants.EXCELADDIN_SUBKEY, RegistryConstants.EXCELADDIN_LANGUAGE_KEY) ?? "en";
        ResourceHelper.Instance.CurrentCulture = new CultureInfo(installerLanguage);
    }

    private void GoToFirstPage() => _wizardViewModel.GoToNextPage(PageType.WelcomePage);
}
