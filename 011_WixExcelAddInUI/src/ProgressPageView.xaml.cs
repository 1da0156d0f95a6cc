/*
 * Progress page view, exported to MEF as a UserControl under "ProgressPage" with a new instance
 * per import; binds the injected view model.
 */
using System.Windows.Controls;
using System.ComponentModel.Composition;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

[Export("ProgressPage", typeof(UserControl)), PartCreationPolicy(CreationPolicy.NonShared)]
public partial class ProgressPageView
{
    [ImportingConstructor]
    public ProgressPageView(ProgressPageViewModel viewModel, IImageLoader imageLoader)
    {
        DataContext = viewModel ?? throw new ArgumentNullException(nameof(viewModel));
        InitializeComponent();
        // progressImage exists only after InitializeComponent.
        progressImage.Source = imageLoader.LoadImage(ResourcesConstants.PROGRESS_PAGE_IMAGE_PATH);
    }
}
