/*
 * Records the outcome of the apply phase in the shared context and ends the run. It stores the raw
 * status, a restart flag and a Success or Failed state, treating a negative status as failure
 * throughout. An interactive run that is not a clean install then moves to the finish or error
 * page through the interaction service. Any other run writes a localized result line to the
 * console logger and shuts down the dispatcher.
 */
using System;
using System.ComponentModel.Composition;

using WixToolset.BootstrapperApplicationApi;

using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

[Export(typeof(IEventHandler<ApplyCompleteEventArgs>))]
[PartCreationPolicy(CreationPolicy.Shared)]
public class ApplyCompleteEventHandler : IEventHandler<ApplyCompleteEventArgs>
{
    private readonly IContextHelper _contextHelper;
    private readonly IInteractionService _interactionService;
    private readonly WizardViewModel _wizardViewModel;
    private readonly WixCustomVariablesRepository _wixVariablesRepository;
    private readonly IConsoleLogger _consoleLogger;

    [ImportingConstructor]
    public ApplyCompleteEventHandler(
        IContextHelper contextHelper,
        IInteractionService interactionService,
        WizardViewModel wizardViewModel,
        WixCustomVariablesRepository wixVariablesRepository,
        IConsoleLogger consoleLogger)
    {
        _contextHelper = contextHelper;
        _interactionService = interactionService;
        _wizardViewModel = wizardViewModel;
        _wixVariablesRepository = wixVariablesRepository;
        _consoleLogger = consoleLogger;
    }

    public void Handle(IBootstrapperCommand command, IEngine engine, ApplyCompleteEventArgs args)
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

        // This line is logged at error level whatever the outcome. The status is printed as eight
        // hex digits, so -2147024894 appears as 80070002.
        engine.LogError($"Bootstrapper ApplyComplete with status {args.Status:X8}, restart required: {args.Restart}, previous burn state: {_contextHelper.BurnInstallationState}", null);
        // The status is copied into the context before the state is derived, because the state
        // check below and both private methods read it from there rather than from args.
        _contextHelper.ApplyStatus = args.Status;
        // A restart that is still pending and one the engine has already initiated both count as
        // required.
        _contextHelper.RestartRequired = (args.Restart == ApplyRestart.RestartRequired) || (args.Restart == ApplyRestart.RestartInitiated);
        // HRESULT convention: a status below zero is Failed, while zero and positive values are
        // Success.
        _contextHelper.BurnInstallationState = _contextHelper.ApplyStatus < 0 ? BurnInstallationState.Failed : BurnInstallationState.Success;
        if (command.IsInteractive() && !_contextHelper.CleanInstall)
        {
            _interactionService.Run(TransitionToFinishPhase);
        }
        else
        {
            WriteLaunchActionInConsole(_contextHelper.ApplyStatus);
            // This path shows no finish page; the dispatcher loop is ended straight after the
            // console message.
            _interactionService.Dispatcher.InvokeShutdown();
        }
    }

    private void TransitionToFinishPhase()
    {
        // The same negative-status rule picks the page: for example, -1 gives FinishErrorPage and
        // 0 gives FinishPage.
        PageType pageType = _contextHelper.ApplyStatus < 0 ? PageType.FinishErrorPage : PageType.FinishPage;
        _wizardViewModel.GoToNextPage(pageType);
    }

    /// <summary>
    /// Picks failure text, or success text formatted with the current brand, for Install,
    /// UpdateReplace and Uninstall. The error flag comes from the context's ApplyStatus. Any other
    /// action leaves the message empty, and the empty string is still written.
    /// </summary>
    private void WriteLaunchActionInConsole(int status)
    {
        string finishMessage = string.Empty;
        bool error = _contextHelper.ApplyStatus < 0;
        if (_contextHelper.LaunchAction == LaunchAction.Install)
        {
            finishMessage = error
                ? Localisation.Installation_Failed
                : string.Format(Localisation.FinishPage_InstallationFinishedSuccessfully, _wixVariablesRepository.CurrentBrand);
        }
        else if (_contextHelper.LaunchAction == LaunchAction.UpdateReplace)
        {
            finishMessage = error
                ? Localisation.Update_Failed
                : string.Format(Localisation.FinishPage_UpdateFinishedSuccessfully, _wixVariablesRepository.CurrentBrand);
        }
        else if (_contextHelper.LaunchAction == LaunchAction.Uninstall)
        {
            finishMessage = error
                ? Localisation.Uninstallation_Failed
                : string.Format(Localisation.FinishPage_UninstallFinishedSuccessfully, _wixVariablesRepository.CurrentBrand);
        }

        _consoleLogger.WriteLog(finishMessage);
    }
}
