/*
 * Handles the bootstrapper's apply-begin event. It sets the shared context state to Modifying and,
 * for interactive runs that are not clean installs, moves the wizard to the progress page. When
 * the UI is visible, that page change goes through the interaction service. Otherwise it runs
 * directly on the calling thread.
 */
using System;
using System.ComponentModel.Composition;

using WixToolset.BootstrapperApplicationApi;

using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

[Export(typeof(IEventHandler<ApplyBeginEventArgs>))]
[PartCreationPolicy(CreationPolicy.Shared)]
public class ApplyBeginEventHandler : IEventHandler<ApplyBeginEventArgs>
{
    private readonly IContextHelper _contextHelper;
    private readonly IInteractionService _interactionService;
    private readonly WizardViewModel _wizardViewModel;

    [ImportingConstructor]
    public ApplyBeginEventHandler(IContextHelper contextHelper, IInteractionService interactionService, WizardViewModel wizardViewModel)
    {
        _contextHelper = contextHelper;
        _interactionService = interactionService;
        _wizardViewModel = wizardViewModel;
    }

    public void Handle(IBootstrapperCommand command, IEngine engine, ApplyBeginEventArgs args)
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
        engine.LogDebug("Bootstrapper event ApplyBegin.");
        // The state is set before any UI work, so readers of the context see Modifying even on
        // runs where no page change happens.
        _contextHelper.BurnInstallationState = BurnInstallationState.Modifying;
        if (command.IsUIVisible())
        {
            _interactionService.Run(() => ApplyBegin(command, engine));
        }
        else
        {
            ApplyBegin(command, engine);
        }
    }

    private void ApplyBegin(IBootstrapperCommand command, IEngine engine)
    {
        engine.LogInformation($"Building progress page view with {_contextHelper.LaunchAction}");
        // Clean installs and non-interactive runs stay on the current page and only produce the
        // log line above.
        if (!_contextHelper.CleanInstall && command.IsInteractive())
        {
            _wizardViewModel.GoToNextPage(PageType.ProgressPage);
        }
    }
}
