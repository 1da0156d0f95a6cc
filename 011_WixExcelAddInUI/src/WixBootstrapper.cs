/*
 * Runs the custom Burn front end. First it checks that no MSI is running and that the process is
 * elevated, and it hooks up crash logging. It then builds the MEF container, picks the UI culture
 * and gives the root window to the interaction service. It waits while Excel processes are open,
 * finds Excel's bitness if it isn't known yet, starts detection and runs the WPF dispatcher until
 * the UI closes. The engine variables ExcelLocation, ApplicationBitness and InstallerLanguage
 * carry the results to the bundle. Culture changes go out through the ResourceHelper change event
 * to the thread and to message boxes.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Threading;
using Microsoft.Win32;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using Wix.Common.UI;
using Wix.ExcelAddIn.UI.EventHandlers;
using BootstrapperApplication = WixToolset.BootstrapperApplicationApi.BootstrapperApplication;

namespace Wix.ExcelAddIn.UI
{
    public class WixBootstrapper : BaseBootstrapperApplication
    {
        public WixBootstrapper()
        {
        }

        protected override void Run()
        {
            try
            {
                AssertMsiIsNotRunning(Localisation.Error_MsiAlreadyRunning);
                AssertRunAsAdmin();

                // The AppDomain handler shows a message box and logs. The dispatcher handler below
                // only logs; it doesn't set Handled, so the exception still counts as unhandled.
                AppDomain.CurrentDomain.UnhandledException +=
                    delegate (object sender, UnhandledExceptionEventArgs args)
                    {
                        MessageBox.Show(string.Format("Critical bootstrapper exception: {0}", args.ExceptionObject), "An exception occured", MessageBoxButton.OK, MessageBoxImage.Error);
                        engine.LogError($"Critical bootstrapper exception: {args.ExceptionObject}");
                    };

                Dispatcher.CurrentDispatcher.UnhandledException +=
                    delegate (object sender, DispatcherUnhandledExceptionEventArgs args)
                    {
                        engine.LogError($"Critical bootstrapper exception: {args.Exception}");
                    };

                engine.LogVerbose("Launching Burn frontend");
                engine.LogVerbose("Command: " + JsonConvert.SerializeObject(BootstrapperCommand, new StringEnumConverter()));

                // The container must exist before the first GetExportedValue call, and every step
                // below resolves services from it, so this call must stay first.
                SetupCompositionContainer(Assembly.GetExecutingAssembly());
                var consoleLogger = Container.GetExportedValue<IConsoleLogger>();

                // UpdateCulture is attached before SetCurrentCulture sets CurrentCulture, so any
                // change notice raised by that assignment reaches it.
                RegisterResourceManagers();
                SetCurrentCulture();
                SetBundleProperties();
                InitializeEvents();

                var rootWindow = Container.GetExportedValue<Window>("Root");
                // EnsureHandle creates the native window handle without showing the window, so the
                // interaction service has a handle even in modes where the window is never shown.
                var rootWindowHandle = new System.Windows.Interop.WindowInteropHelper(rootWindow).EnsureHandle();

                var interactionService = Container.GetExportedValue<IInteractionService>();
                interactionService.RootWindow = rootWindow;
                interactionService.RootWindowHandle = rootWindowHandle;
                interactionService.Dispatcher = Dispatcher.CurrentDispatcher;
                // Runs before command-line processing and detection, so in interactive mode setup
                // can't go on while any Excel process is found.
                DetectInvalidProcess(interactionService, BootstrapperCommand.IsInteractive(), consoleLogger);

                ProcessCommandLineArguments();

                // Bitness is looked up only while the variable still equals "None". The stored
                // value is lowercase, such as "x64", and so never matches "None" again.
                if (engine.GetVariableString("ApplicationBitness") == ExcelBitness.None.ToString())
                {
                    SetInstallationExcelBitness(interactionService, BootstrapperCommand.IsInteractive(), consoleLogger);
                }

                // Burn answers Detect through engine events, which are handled while the
                // dispatcher below is running.
                engine.Detect();

                // The window is shown only for Full or Passive display; in other modes the
                // dispatcher still runs, so engine events are still processed.
                if (BootstrapperCommand.Display == WixToolset.BootstrapperApplicationApi.Display.Full ||
                    BootstrapperCommand.Display == WixToolset.BootstrapperApplicationApi.Display.Passive)
                {
                    rootWindow.Show();
                }

                // Dispatcher.Run blocks until the dispatcher shuts down. The apply status kept by
                // the context helper then becomes the exit status given to Quit.
                Dispatcher.Run();

                engine.Quit(Container.GetExportedValue<IContextHelper>().ApplyStatus);
                engine.LogVerbose("Exiting custom UI.");
            }
            catch (Exception ex)
            {
                // Logs the error and, when not interactive, also writes a console message; the
                // bare throw rethrows it with its stack trace intact.
                engine.LogError("Critical bootstrapper exception", ex);

                if (!BootstrapperCommand.IsInteractive())
                {
                    Console.WriteLine(Localisation.FinishErrorPage_Oops);
                }

                throw;
            }
        }

        private void RegisterResourceManagers()
        {
            ResourceHelper.Instance.RegisterResourceManager(Localisation.ResourceManager);
            ResourceHelper.Instance.PropertyChanged += UpdateCulture;
        }

        /// <summary>
        /// Ignores any sender that isn't a ResourceHelper, and a null culture. Otherwise it applies
        /// the culture to the thread's formatting and UI cultures, to the Localisation resources
        /// and to message box text.
        /// </summary>
        private static void UpdateCulture(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            if (sender is ResourceHelper resourceHelper && resourceHelper.CurrentCulture != null)
            {
                System.Threading.Thread.CurrentThread.CurrentCulture = resourceHelper.CurrentCulture;
                System.Threading.Thread.CurrentThread.CurrentUICulture = resourceHelper.CurrentCulture;
                Localisation.Culture = resourceHelper.CurrentCulture;
                MessageBoxManager.Localize(resourceHelper);
            }
        }

        /// <summary>
        /// A language name from the registry wins; an empty or whitespace one falls back to the
        /// system language id (for example, LCID 1031 gives de-DE). The result is then narrowed to
        /// a culture the Localisation resources support. OverrideMetadata for FrameworkElement may
        /// run only once per type, so this method must run only once.
        /// </summary>
        private void SetCurrentCulture()
        {
            var registryUtilities = Container.GetExportedValue<IExcelAddinRegistryUtilities>();
            System.Globalization.CultureInfo culture;
            var wixBuiltInVariablesRepository = Container.GetExportedValue<IWixBuiltInVariablesRepository>();

            var language = registryUtilities.GetLanguage();

            if (string.IsNullOrWhiteSpace(language))
            {
                culture = System.Globalization.CultureInfo.GetCultureInfo((int) wixBuiltInVariablesRepository.SystemLanguageId);
            }
            else
            {
                culture = System.Globalization.CultureInfo.GetCultureInfo(language);
            }

            culture = Container.GetExportedValue<ICultureHelper>().GetAvailableCultureOrDefault(culture, typeof(Localisation));

            engine.SetVariableString("InstallerLanguage", culture.Name, true);

            ResourceHelper.Instance.CurrentCulture = culture;

            FrameworkElement.LanguageProperty.OverrideMetadata(typeof(FrameworkElement),
                new FrameworkPropertyMetadata(System.Windows.Markup.XmlLanguage.GetLanguage(culture.IetfLanguageTag)));
        }

        /// <summary>
        /// If no Excel is found, it shows an error dialog in interactive mode, or else logs to the
        /// engine and the console, and then kills the process. So the variable is set only for X64
        /// or X86, stored as "x64" or "x86".
        /// </summary>
        private void SetInstallationExcelBitness(IInteractionService interactionService, bool isInteractive, IConsoleLogger consoleLogger)
        {
            var excelBitness = GetExcelBitness();

            if (excelBitness == ExcelBitness.None)
            {
                if (isInteractive)
                {
                    interactionService.ShowErrorDialog(Localisation.Excel_NotInstalled_Message, Localisation.Excel_NotInstalled_Title);
                    Process.GetCurrentProcess().Kill();
                }
                else
                {
                    engine.LogError(Localisation.Excel_NotInstalled_Message);
                    consoleLogger.WriteLog(Localisation.Excel_NotInstalled_Message);
                    Process.GetCurrentProcess().Kill();
                }
            }

            engine.SetVariableString("ApplicationBitness", excelBitness.ToString().ToLower(), false);
        }

        /// <summary>
        /// The native Office 16.0 key is checked first, so X64 wins when both keys exist; a match
        /// only under Wow6432Node means X86. Only 16.0 keys are looked at.
        /// </summary>
        private ExcelBitness GetExcelBitness()
        {
            if (GetExcelInstallPathFromRegistry(@"SOFTWARE\Microsoft\Office\16.0\Excel\InstallRoot"))
            {
                return ExcelBitness.X64;
            }

            if (GetExcelInstallPathFromRegistry(@"SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Excel\InstallRoot"))
            {
                return ExcelBitness.X86;
            }

            return ExcelBitness.None;
        }

        /// <summary>
        /// Returns true and stores ExcelLocation only when the Path value is not empty; a missing
        /// (null) value or an empty string returns false and leaves the variable unset.
        /// </summary>
        private bool GetExcelInstallPathFromRegistry(string subKey)
        {
            var excelPath = Container.GetExportedValue<IExcelAddinRegistryUtilities>().GetLocalMachineRegistryValue(subKey, "Path")?.ToString();

            if (!string.IsNullOrEmpty(excelPath))
            {
                engine.SetVariableString("ExcelLocation", excelPath, false);
                return true;
            }

            return false;
        }

        /// <summary>
        /// When no Excel process exists, it returns at once. In interactive mode it shows a dialog
        /// and calls itself again, listing the processes afresh each time, so it repeats until
        /// Excel is closed. Otherwise it logs to the engine and the console and kills the process.
        /// </summary>
        private void DetectInvalidProcess(IInteractionService interactionService, bool isInteractive, IConsoleLogger consoleLogger)
        {
            var exceProcesses = Process.GetProcessesByName("Excel");

            if (exceProcesses.Any())
            {
                if (isInteractive)
                {
                    interactionService.ShowInformationDialog(Localisation.Excel_Detected, Localisation.Application_Need_To_Close);
                    DetectInvalidProcess(interactionService, isInteractive, consoleLogger);
                }
                else
                {
                    engine.LogError(Localisation.Excel_Detected);
                    consoleLogger.WriteLog(Localisation.Excel_Detected);
                    Process.GetCurrentProcess().Kill();
                }
            }
        }
    }
}
