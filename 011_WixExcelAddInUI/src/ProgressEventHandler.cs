using System;
using System.ComponentModel.Composition;

using WixToolset.BootstrapperApplicationApi;

using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

/// <summary>
/// Keeps the wizard's progress entry, which the progress page shows, at the engine's overall percentage.
/// </summary>
[Export(typeof(IEventHandler<ProgressEventArgs>))]
[PartCreationPolicy(CreationPolicy.Shared)]
public class ProgressEventHandler : IEventHandler<ProgressEventArgs>
{
    private readonly WizardViewModel _wizardViewModel;

    [ImportingConstructor]
    public ProgressEventHandler(WizardViewModel wizardViewModel)
    {
        _wizardViewModel = wizardViewModel;
    }

    public void Handle(IBootstrapperCommand command, IEngine engine, ProgressEventArgs args)
    {
        if (args == null)
        {
            throw new ArgumentNullException(nameof(args));
        }
        _wizardViewModel.Progress.Progress = args.OverallPercentage;
    }
}
