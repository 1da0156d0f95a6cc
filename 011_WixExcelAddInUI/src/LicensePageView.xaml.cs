using System.ComponentModel.Composition;
using System.Windows.Controls;

namespace Wix.ExcelAddIn.UI
{
    [Export("LicensePage", typeof(UserControl))]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public partial class LicensePageView : UserControl
    {
        /// <summary>
        /// DataContext is set before InitializeComponent so the Document binding resolves
        /// immediately.
        /// </summary>
        [ImportingConstructor]
        public LicensePageView(LicensePageViewModel viewModel)
        {
            DataContext = viewModel;
            InitializeComponent();
            // The licence is read when the page is shown; the command runs only while no document is loaded.
            Loaded += (sender, e) =>
            {
                if (viewModel.LoadLicense.CanExecute(null))
                {
                    viewModel.LoadLicense.Execute(null);
                }
            };
        }
    }
}
