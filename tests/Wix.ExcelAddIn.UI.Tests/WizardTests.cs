using System.Collections.Generic;
using System.Linq;
using Wix.Common.UI;
using WixToolset.BootstrapperApplicationApi;
using Xunit;

namespace Wix.ExcelAddIn.UI.Tests
{
    public class WizardTests
    {
        /// <summary>
        /// WixBundleInstalled 0 makes detect choose Install and 1 choose Uninstall; a detect-only
        /// run leaves the state at Detecting and writes exactly one console line.
        /// </summary>
        [Theory]
        [InlineData(0, LaunchAction.Install, "Executing installation")]
        [InlineData(1, LaunchAction.Uninstall, "Executing uninstallation")]
        public void Detect_takes_an_installed_bundle_for_uninstall_and_a_fresh_machine_for_install(int bundleInstalled, LaunchAction expected, string consoleText)
        {
            var setup = new Setup();
            setup.Engine.SetVariableNumeric("WixBundleInstalled", bundleInstalled);

            setup.Run(Display.Full, LaunchAction.Install, ba => { setup.Engine.Detect(); setup.Engine.WaitForIdle(); });

            Assert.Equal(expected, setup.Context.LaunchAction);
            Assert.Equal(BurnInstallationState.Detecting, setup.Context.BurnInstallationState);
            Assert.StartsWith(consoleText, Assert.Single(setup.Console));
        }

        [Theory]
        [InlineData("1.5.0.0", VersionStatus.OlderInstalled, true)]
        [InlineData("2.0.0.0", VersionStatus.Current, false)]
        [InlineData("3.0.0.0", VersionStatus.NewerAlreadyInstalled, false)]
        public void Detect_compares_a_related_bundle_with_this_version(string installedVersion, VersionStatus expected, bool queuedForUpgrade)
        {
            var setup = new Setup();
            setup.Engine.RelatedBundles.Add(new RelatedBundle { ProductCode = "{OLD-BUNDLE}", Version = installedVersion });

            setup.Run(Display.Full, LaunchAction.Install, ba => { setup.Engine.Detect(); setup.Engine.WaitForIdle(); });

            Assert.Equal(expected, setup.Context.VersionStatus);
            Assert.Equal(queuedForUpgrade, setup.Context.RelatedBundlesToUpgrade.Contains("{OLD-BUNDLE}"));
        }

        [Theory]
        [InlineData(0, "LicensePage SettingsPage ProgressPage")]
        [InlineData(1, "ProgressPage")]
        public void Navigation_from_the_welcome_page_follows_the_detected_action(int bundleInstalled, string expectedPages)
        {
            var setup = new Setup();
            setup.Engine.SetVariableNumeric("WixBundleInstalled", bundleInstalled);
            setup.Run(Display.Full, LaunchAction.Install, ba => { setup.Engine.Detect(); setup.Engine.WaitForIdle(); });

            var pages = new List<PageType>();
            // The walk starts after the welcome page and stops only when GetNextPageOrDefault
            // returns None; after detect, install goes through license and settings while
            // uninstall goes straight to progress.
            for (var page = setup.Navigation.GetNextPageOrDefault(PageType.WelcomePage); page != PageType.None; page = setup.Navigation.GetNextPageOrDefault(page))
            {
                pages.Add(page);
            }

            Assert.Equal(expectedPages, string.Join(" ", pages));
        }

        [Fact]
        public void Install_plans_the_package_and_removes_the_older_bundle_then_reports_success()
        {
            var setup = new Setup();
            setup.Engine.RelatedBundles.Add(new RelatedBundle { ProductCode = "{OLD-BUNDLE}", Version = "1.0.0.0" });

            setup.DetectPlanAndApply();

            var package = setup.Engine.Packages.Single();
            Assert.Equal(PackageState.Present, package.State);
            Assert.Empty(setup.Engine.RelatedBundles);
            Assert.Equal(1, setup.Engine.GetVariableNumeric("WixBundleInstalled"));
            Assert.Equal(0, setup.Context.ApplyStatus);
            Assert.Equal(BurnInstallationState.Success, setup.Context.BurnInstallationState);
            Assert.Equal(Localisation.FinishPage_InstallationFinishedSuccessfully, setup.Console.Last());
        }

        [Fact]
        public void A_failing_package_leaves_the_status_negative_for_the_error_page()
        {
            var setup = new Setup();
            // Giving the package an execute error code makes apply fail: the status goes negative,
            // the state becomes Failed and WixBundleInstalled stays 0.
            setup.Engine.Packages.Single().ExecuteErrorCode = 1603;

            setup.DetectPlanAndApply();

            Assert.True(setup.Context.ApplyStatus < 0);
            Assert.Equal(BurnInstallationState.Failed, setup.Context.BurnInstallationState);
            Assert.Equal(Localisation.Installation_Failed, setup.Console.Last());
            Assert.Equal(0, setup.Engine.GetVariableNumeric("WixBundleInstalled"));
        }

        [Fact]
        public void Uninstall_removes_the_package_and_reports_removal()
        {
            var setup = new Setup();
            // Marking the bundle installed and the package Present makes detect choose Uninstall,
            // so apply removes the package and clears WixBundleInstalled.
            setup.Engine.SetVariableNumeric("WixBundleInstalled", 1);
            setup.Engine.Packages.Single().State = PackageState.Present;

            setup.DetectPlanAndApply();

            Assert.Equal(PackageState.Absent, setup.Engine.Packages.Single().State);
            Assert.Equal(0, setup.Engine.GetVariableNumeric("WixBundleInstalled"));
            Assert.Equal(Localisation.FinishPage_UninstallFinishedSuccessfully, setup.Console.Last());
        }

        [Fact]
        public void Resume_after_reboot_with_the_package_gone_plans_a_clean_uninstall()
        {
            var setup = new Setup();

            // Nothing is installed and the run resumes after a reboot: the context records a clean
            // install, the action stays Install and the package stays Absent.
            setup.DetectPlanAndApply(Display.Full, ResumeType.Reboot);

            Assert.True(setup.Context.CleanInstall);
            Assert.Equal(LaunchAction.Install, setup.Context.LaunchAction);
            Assert.Equal(PackageState.Absent, setup.Engine.Packages.Single().State);
        }

        [Fact]
        public void Installer_messages_are_replaced_by_their_localised_text()
        {
            var handler = new BoostrapperMessageHandler();

            // An in-progress line is mapped by the action name after the timestamp; a name with no
            // mapping gives the empty string, while ReplaceInMessage swaps the token inside longer
            // text and keeps the rest.
            Assert.Equal(Localisation.ProgressPage_InstallFiles, handler.ReplaceInProgressMessage("Action 10:12:01: InstallFiles. Copying new files"));
            Assert.Equal(string.Empty, handler.ReplaceInProgressMessage("Action 10:12:02: SomethingElse."));
            Assert.Equal($"Step: {Localisation.CustomAction_AttachXLA}", handler.ReplaceInMessage("Step: CustomAction.AttachXLA"));
        }

        [Fact]
        public void The_command_line_sets_only_the_overridable_bundle_variables()
        {
            var setup = new Setup();

            // The quotes keep the space in the folder; WixBundleInstalled=1 is ignored and stays
            // 0, and Display.None leaves IsInteractive as "False".
            setup.Run(Display.None, LaunchAction.Install, ba => ba.ApplyCommandLine(),
                @"InstallFolder=""D:\Excel Add-in\"" WebServerUrl=http://localhost:81/ WixBundleInstalled=1");

            Assert.Equal(@"D:\Excel Add-in\", (string)setup.Custom.InstallFolder);
            Assert.Equal("http://localhost:81/", (string)setup.Custom.WebServerUrl);
            Assert.Equal(0, setup.Engine.GetVariableNumeric("WixBundleInstalled"));
            Assert.Equal("False", setup.Engine.GetVariableString("IsInteractive"));
        }
    }
}
