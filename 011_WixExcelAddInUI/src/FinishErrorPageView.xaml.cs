/*
 * Code-behind for the error finish page, exported as "FinishErrorPage" with a new instance per
 * import; the DataContext is set before InitializeComponent so bindings resolve against the view
 * model from the start.
 */
using System.ComponentModel.Composition;
using System.Windows.Controls;

namespace Wix.ExcelAddIn.UI
{
    [Export("FinishErrorPage", typeof(UserControl))]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public partial class FinishErrorPageView : UserControl
    {
        [ImportingConstructor]
        public FinishErrorPageView(FinishErrorPageViewModel viewModel)
        {
            DataContext = viewModel;
            InitializeComponent();
        }
    }
}
