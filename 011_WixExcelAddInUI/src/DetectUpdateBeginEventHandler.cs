/*
 * Handles the start of update detection. An interactive run that is fresh or started from ARP, is
 * not an uninstall, and is not already UpToDate gets its update state set to PreviousVersion and
 * HResult set to 1 on the args. Separately, every interactive run is then sent to the welcome page
 * through the interaction service.
 */
using System;
using System.ComponentModel.Composition;

using WixToolset.BootstrapperApplicationApi;

using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

[Export(typeof(IEventHandler<DetectUpdateBeginEventArgs>))]
[PartCreationPolicy(CreationPolicy.Shared)]
public class DetectUpdateBeginEventHandler : IEventHandler<DetectUpdateBeginEventArgs>
{
    private readonly IContextHelper _contextHelper;
    private readonly IInteractionService _interactionService;
    private readonly WizardViewModel _wizardViewModel;

    [ImportingConstructor]
    public DetectUpdateBeginEventHandler(IContextHelper contextHelper, IInteractionService interactionService, WizardViewModel wizardViewModel)
    {
        _contextHelper = contextHelper;
        _interactionService = interactionService;
        _wizardViewModel = wizardViewModel;
    }

    public void Handle(IBootstrapperCommand command, IEngine engine, DetectUpdateBeginEventArgs args)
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
        engine.LogDebug("Bootstrapper event DetectUpdateBegin");
        if (command.IsInteractive() &&
            (command.Resume == ResumeType.None || command.Resume == ResumeType.Arp) &&
            _contextHelper.BootstrapperUpdateState != BootstrapperUpdateState.UpToDate &&
            command.Action != LaunchAction.Uninstall)
        {
            // After this assignment the state is still not UpToDate, so a repeat of this event
            // with the same command would match again.
            _contextHelper.BootstrapperUpdateState = BootstrapperUpdateState.PreviousVersion;
            args.HResult = 1;
        }

        // This check is independent of the one above, so interactive uninstall and reboot-resumed
        // runs also reach the welcome page here.
        if (command.IsInteractive())
        {
            _interactionService.Run(GoToFirstPage);
        }
    }

    private void GoToFirstPage() => _wizardViewModel.GoToNextPage(PageType.WelcomePage);
}
