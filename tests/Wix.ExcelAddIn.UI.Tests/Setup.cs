using System;
using System.Collections.Generic;
using Wix.Common.UI;
using Wix.ExcelAddIn.UI;
using Wix.ExcelAddIn.UI.EventHandlers;
using WixToolset.BootstrapperApplicationApi;
using Xunit;

namespace Wix.ExcelAddIn.UI.Tests
{
    /// <summary>
    /// One setup run on the engine stand-in, with the wizard's handlers that need no window subscribed
    /// to the bootstrapper's events the way BaseBootstrapperApplication.InitializeEvents subscribes the
    /// exported ones. The window parts (WizardViewModel, the interaction service) are WPF and can't load
    /// under Mono, so they are absent.
    /// </summary>
    internal sealed class Setup
    {
        public Setup()
        {
            BuiltIn = new WixBuiltInVariablesRepository(Engine);
            Custom = new WixCustomVariablesRepository(Engine);
            Navigation = new NavigationHelper(Context, Custom);
            Engine.Packages.Add(new BundlePackage { Id = PackageConfiguration.ApplicationInstaller, Features = { "MainFeature" } });
            Engine.SetVariableVersion("WixBundleVersion", "2.0.0.0");
            Engine.SetVariableString("WixBundleName", "Excel Add-in", false);
            Engine.SetVariableString("CurrentBrand", Constants.DRATALIA_BRAND, false);
        }

        public Engine Engine { get; } = new Engine();
        public ContextHelper Context { get; } = new ContextHelper();
        public ConsoleLines Console { get; } = new ConsoleLines();
        public WixBuiltInVariablesRepository BuiltIn { get; }
        public WixCustomVariablesRepository Custom { get; }
        public NavigationHelper Navigation { get; }

        /// <summary>Hosts a bootstrapper whose Run is <paramref name="body"/>, the handlers subscribed.</summary>
        public void Run(Display display, LaunchAction action, Action<TestBootstrapper> body, string commandLine = "", ResumeType resume = ResumeType.None)
        {
            var command = new BootstrapperCommand(action, display, resume, commandLine);
            ManagedBootstrapperApplication.Run(new TestBootstrapper(ba =>
            {
                Subscribe(ba, command);
                body(ba);
            }), Engine, command);
        }

        /// <summary>Detects, then plans the launch action the way WizardViewModel.PlanLaunchAction does.</summary>
        public void DetectPlanAndApply(Display display = Display.None, ResumeType resume = ResumeType.None)
        {
            Run(display, LaunchAction.Install, ba =>
            {
                Engine.Detect();
                Engine.WaitForIdle();
                Engine.Plan(Context.LaunchAction == LaunchAction.UpdateReplace ? LaunchAction.Install : Context.LaunchAction);
                Engine.WaitForIdle();
            }, resume: resume);
        }

        private void Subscribe(BootstrapperApplication ba, IBootstrapperCommand command)
        {
            var registry = new ExcelAddinRegistryUtilities(Engine);
            var strategy = new PackageInstallationStrategy();

            var detectBegin = new DetectBeginEventHandler(Console, Context, new CultureHelper(), registry, BuiltIn, Custom);
            var detectRelatedBundle = new DetectRelatedBundleEventHandler(Context, BuiltIn);
            var detectPackageComplete = new DetectPackageCompleteEventHandler(Context);
            var planRelatedBundle = new PlanRelatedBundleEventHandler(Context);
            var planPackageBegin = new PlanPackageBeginEventHandler(Context, strategy);
            var planMsiFeature = new PlanMsiFeatureEventHandler(strategy);
            var executePackageBegin = new ExecutePackageBeginEventHandler(new RegistryUtilities(Engine));
            var applyComplete = new ApplyCompleteEventHandler(Context, null, null, Custom, Console);

            ba.DetectBegin += (s, e) => detectBegin.Handle(command, Engine, e);
            ba.DetectRelatedBundle += (s, e) => detectRelatedBundle.Handle(command, Engine, e);
            ba.DetectPackageComplete += (s, e) => detectPackageComplete.Handle(command, Engine, e);
            ba.PlanRelatedBundle += (s, e) => planRelatedBundle.Handle(command, Engine, e);
            ba.PlanPackageBegin += (s, e) => planPackageBegin.Handle(command, Engine, e);
            ba.PlanMsiFeature += (s, e) => planMsiFeature.Handle(command, Engine, e);
            ba.ExecutePackageBegin += (s, e) => executePackageBegin.Handle(command, Engine, e);
            // What WizardViewModel.ApplyAction does when PlanCompleteEventHandler calls it.
            ba.PlanComplete += (s, e) =>
            {
                Context.BurnInstallationState = BurnInstallationState.ApplyingInstall;
                Engine.Apply(IntPtr.Zero);
            };
            // The handler's last step gives the page change, or in a silent run the end of the UI
            // loop, to the interaction service: that step alone can't run without it.
            ba.ApplyComplete += (s, e) =>
                Assert.IsType<NullReferenceException>(Record.Exception(() => applyComplete.Handle(command, Engine, e)));
        }
    }

    internal sealed class TestBootstrapper : BaseBootstrapperApplication
    {
        private readonly Action<TestBootstrapper> _run;

        public TestBootstrapper(Action<TestBootstrapper> run) => _run = run;

        protected override void Run() => _run(this);

        public void ApplyCommandLine()
        {
            ProcessCommandLineArguments();
            SetBundleProperties();
        }
    }

    internal sealed class ConsoleLines : List<string>, IConsoleLogger
    {
        public void WriteLog(string message)
        {
            lock (this)
            {
                Add(message);
            }
        }
    }
}
