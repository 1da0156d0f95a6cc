/*
 * Welcome page view, exported under the "WelcomePage" contract name that wizard navigation
 * resolves by page type, with its view model set as DataContext before the XAML loads.
 */
using System.ComponentModel.Composition;
using System.Windows.Controls;

namespace Wix.ExcelAddIn.UI
{
    [Export("WelcomePage", typeof(UserControl))]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public partial class WelcomePageView
    {
        [ImportingConstructor]
        public WelcomePageView(WelcomePageViewModel viewModel)
        {
            DataContext = viewModel;
            InitializeComponent();
        }
    }
}
