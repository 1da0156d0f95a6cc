using System.ComponentModel.Composition;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

/// <summary>
/// The page shown while the engine applies: it can be cancelled, but there is no way back or forward
/// until the finish page comes.
/// </summary>
[Export]
[PartCreationPolicy(CreationPolicy.NonShared)]
public class ProgressPageViewModel : PageViewModel
{
    [ImportingConstructor]
    public ProgressPageViewModel(WizardViewModel wizardViewModel, IEngine engine, IContextHelper contextHelper, IInteractionService interactionService)
        : base(wizardViewModel, engine, contextHelper, interactionService)
    {
        CanCancel = true;
        CanGoToPreviousPage = false;
        CanGoToNextPage = false;
    }
}
