/*
 * Reacts to the engine finishing its plan by asking the wizard view model to apply the planned
 * action. While the bundle is in the ChangingFeatures state, it does nothing beyond logging.
 */
using System;
using System.ComponentModel.Composition;
using Wix.Common.UI;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.ExcelAddIn.UI
{
    [Export(typeof(IEventHandler<PlanCompleteEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class PlanCompleteEventHandler : IEventHandler<PlanCompleteEventArgs>
    {
        private readonly IContextHelper _contextHelper;
        private readonly WizardViewModel _wizardViewModel;

        [ImportingConstructor]
        public PlanCompleteEventHandler(IContextHelper contextHelper, WizardViewModel wizardViewModel)
        {
            _contextHelper = contextHelper;
            _wizardViewModel = wizardViewModel;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, PlanCompleteEventArgs args)
        {
            if (command is null)
            {
                throw new ArgumentNullException(nameof(command));
            }

            if (engine is null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args is null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            engine.LogDebug($"Bootstrapper event PlanComplete");

            // The args are checked for null, but none of their values, such as the plan status,
            // affect this decision. Only the context's installation state decides whether
            // ApplyAction runs.
            if (_contextHelper.BurnInstallationState != BurnInstallationState.ChangingFeatures)
            {
                _wizardViewModel.ApplyAction();
            }
        }
    }
}
