/*
 * Decides which wizard page follows the current one; on the welcome page, the launch action
 * decides.
 */
using System;
using System.ComponentModel.Composition;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI
{
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class NavigationHelper
    {
        private readonly IContextHelper _contextHelper;
        private readonly WixCustomVariablesRepository _wixCustomVariablesRepository;

        [ImportingConstructor]
        public NavigationHelper(IContextHelper contextHelper,
            WixCustomVariablesRepository wixCustomVariablesRepository)
        {
            _contextHelper = contextHelper;
            _wixCustomVariablesRepository = wixCustomVariablesRepository;
        }

        /// <summary>
        /// Install and UpdateReplace go Welcome, License, Settings, Progress, while Uninstall goes
        /// from Welcome straight to Progress. Any page not listed, including Progress itself,
        /// returns None.
        /// </summary>
        public PageType GetNextPageOrDefault(PageType currentPageType)
        {
            switch (currentPageType)
            {
                case PageType.WelcomePage:
                    switch (_contextHelper.LaunchAction)
                    {
                        case LaunchAction.Install:
                        case LaunchAction.UpdateReplace:
                            return PageType.LicensePage;
                        case LaunchAction.Uninstall:
                            return PageType.ProgressPage;
                        default:
                            // Other launch actions, such as Repair or Modify, have no route and
                            // throw rather than returning None.
                            throw new Exception($"Unsupported {nameof(LaunchAction)} '{_contextHelper.LaunchAction}'");
                    }

                case PageType.LicensePage:
                    return PageType.SettingsPage;
                case PageType.SettingsPage:
                    return PageType.ProgressPage;
                default:
                    return PageType.None;
            }
        }
    }
}
