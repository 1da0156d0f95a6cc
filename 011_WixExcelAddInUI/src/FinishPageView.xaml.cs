/*
 * Code-behind for the success finish page, exported as "FinishPage" with one instance per import;
 * its view model becomes DataContext before InitializeComponent.
 */
using System.ComponentModel.Composition;
using System.Windows.Controls;

namespace Wix.ExcelAddIn.UI
{
    [Export("FinishPage", typeof(UserControl))]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public partial class FinishPageView : UserControl
    {
        [ImportingConstructor]
        public FinishPageView(FinishPageViewModel viewModel)
        {
            DataContext = viewModel;
            InitializeComponent();
        }
    }
}
