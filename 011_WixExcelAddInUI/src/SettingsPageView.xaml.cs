/*
 * Settings page view, exported to MEF under "SettingsPage" as a new UserControl per import, bound
 * to the injected view model.
 */
using System.ComponentModel.Composition;
using System.Windows.Controls;

namespace Wix.ExcelAddIn.UI;

[Export("SettingsPage", typeof(UserControl)), PartCreationPolicy(CreationPolicy.NonShared)]
public partial class SettingsPageView
{
    [ImportingConstructor]
    public SettingsPageView(SettingsPageViewModel viewModel)
    {
        DataContext = viewModel;
        InitializeComponent();
    }
}
