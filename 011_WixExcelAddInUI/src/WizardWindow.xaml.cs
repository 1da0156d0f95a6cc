using System;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Media;
using BusyIndicator;
using System.ComponentModel;
using System.ComponentModel.Composition;
using ShowMeTheXAML;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;
using Screen = System.Windows.Forms.Screen;



namespace Wix.ExcelAddIn.UI
{
    [Export("Root", typeof(Window))]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public partial class WizardWindow
    {
        private readonly WizardViewModel _viewModel;
        private readonly IContextHelper _contextHelper;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;

        [ImportingConstructor]
        public WizardWindow(
            WizardViewModel viewModel
            , IEngine engine
            , IContextHelper contextHelper
            , IWixBuiltInVariablesRepository wixBuiltInVariablesRepository
            )
        {
            XamlDisplay.Init();

            _viewModel = viewModel;
            _contextHelper = contextHelper;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
            DataContext = _viewModel;
            // The window starts hidden. Centring makes it visible on every page except the welcome
            // page.
            Visibility = Visibility.Hidden;

            // The splash screen closes once the window has loaded. Closing the window shuts down
            // the dispatcher, which ends the UI thread.
            Loaded += (sender, e) => engine.CloseSplashScreen();
            Closed += (sender, e) => Dispatcher.InvokeShutdown();
            SizeChanged += OnWindowSizeChanged;

            InitializeComponent();
        }

        private void OnWindowSizeChanged(object sender, SizeChangedEventArgs e)
        {
            var newWindowHeight = e.NewSize.Height;
            var newWindowWidth = e.NewSize.Width;

            CenterWindowOnScreen(newWindowWidth, newWindowHeight);
        }

        /// <summary>
        /// https://stackoverflow.com/a/37049734 This method handles window scaling and positioning
        /// by overwriting the Top and Left coordinates WPF uses to draw the window.
        /// WPF calculates screen dimensions using device independent units, see
        /// https://learn.microsoft.com/en-us/windows/win32/learnwin32/dpi-and-device-independent-pixels?source=recommendations .
        /// This means, that e.g. a 24" monitor with resolution 3840x2160 and DPI at 150% will report its resolution as 3840x2160.
        /// Using Screen.WorkingArea on a window to get screen resolution would cause the window to be resized by the windows autoscaler by 150%
        /// and the screen resolution would be reported as 2560x1440.
        /// The solution taken from the mentioned WPF forum post is to use FromVisual().CompositionTarget to return the native values.
        /// Note: Should a user move the window while it is open to another monitor it will keep it's scaling.
        /// This is a well known issue: https://docs.microsoft.com/en-us/dotnet/desktop/winforms/high-dpi-support-in-windows-forms?view=netframeworkdesktop-4.8
        /// </summary>
        /// <param name="newWindowWidth">The width of the window after SizeChanged event</param>
        /// <param name="newWindowHeight">The height of the window after SizeChanged event</param>
        private void CenterWindowOnScreen(double newWindowWidth, double newWindowHeight)
        {
            // Before the window loads there is no handle or presentation source, so centring is
            // skipped. Resizes later caused by SizeToContent centre it again.
            if (!IsLoaded)
            {
                return;
            }

            try
            {
                // The window is hidden while it is repositioned, so the jump is not visible.
                Visibility = Visibility.Hidden;
                var screen = Screen.FromHandle(new WindowInteropHelper(this).Handle);
                var presentationSource = PresentationSource.FromVisual(this);
                // M11 of TransformFromDevice converts device pixels to device-independent units,
                // e.g. 0.6667 at 150%. Without a composition target the factor is 1.0.
                var dpiScalingFactor = presentationSource?.CompositionTarget == null ? 1.0 : presentationSource.CompositionTarget.TransformFromDevice.M11;

                var workingArea = screen.WorkingArea;
                var workingAreaWidth = (int)Math.Floor(workingArea.Width * dpiScalingFactor);
                var workingAreaHeight = (int)Math.Floor(workingArea.Height * dpiScalingFactor);

                // Example: a working area 3840 wide at 150% scales to 2560. A window 400 wide in
                // device-independent units gives Left = (2560 - 400) / 2 = 1080 plus the scaled left offset
                // of the working area.
                Left = ((workingAreaWidth - newWindowWidth) / 2 +
                                workingArea.Left * dpiScalingFactor);
                Top = ((workingAreaHeight - newWindowHeight) / 2 +
                                workingArea.Top * dpiScalingFactor);
            }
            catch
            {
                // Positioning errors are swallowed. The finally block still runs and restores
                // visibility.
                return;
            }
            finally
            {
                // The welcome page stays hidden here, whatever the outcome of positioning.
                if (_viewModel.CurrentPageType != PageType.WelcomePage)
                {
                    Visibility = Visibility.Visible;
                }
            }
        }

        private void WizardWindow_OnClosing(object sender, CancelEventArgs e)
        {
            // No prompt is shown on the finish pages or when there is no page view.
            if (_viewModel == null || _viewModel.CurrentPageType == PageType.FinishPage || _viewModel.CurrentPageType == PageType.FinishErrorPage || !(_viewModel.CurrentPageView is FrameworkElement currentView))
            {
                return;
            }

            var currentPageViewModel = (PageViewModel)currentView.DataContext;

            // A page that does not allow cancelling shows a warning and keeps the window open.
            if (!currentPageViewModel.CanCancel)
            {
                var wixBundleName = (string)_wixBuiltInVariablesRepository.WixBundleName;
                MessageBox.Show(this, string.Format(Localisation.CancelUnavailableMessageBoxBody, wixBundleName), string.Format(Localisation.CancelUnavailableMessageBoxTitle, wixBundleName), MessageBoxButton.OK, MessageBoxImage.Warning);
                e.Cancel = true;
                return;
            }

            if (!_viewModel.RequestCancellation())
            {
                e.Cancel = true;
            }
        }
        
        /// <summary>
        /// The window has no border, so pressing the left button anywhere on it drags it.
        /// </summary>
        private void Move_Window(object sender, MouseButtonEventArgs e)
        {
            if (e.LeftButton == MouseButtonState.Pressed)
            { DragMove(); }
        }
    }
}
