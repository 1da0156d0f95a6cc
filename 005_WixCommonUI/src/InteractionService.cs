using System;
using System.ComponentModel.Composition;
using System.Threading;
using System.Windows;
using System.Windows.Threading;

namespace Wix.Common.UI
{
    /// <summary>
    /// Runs UI work on the wizard's dispatcher, whatever thread asks (engine callbacks come on the
    /// engine's thread), and shows the message boxes there.
    /// </summary>
    [Export(typeof(IInteractionService))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class InteractionService : IInteractionService
    {
        private readonly IContextHelper _contextHelper;

        [ImportingConstructor]
        public InteractionService(IContextHelper contextHelper)
        {
            _contextHelper = contextHelper;
        }

        public Window RootWindow { get; set; }

        public IntPtr RootWindowHandle { get; set; }

        public Dispatcher Dispatcher { get; set; }

        public void Run(Action method) => Dispatcher.Invoke(method);

        public void RunAsync(Action method) => Dispatcher.BeginInvoke(method);

        /// <summary>
        /// Waits like Run, at background priority, so pending rendering and input go first.
        /// </summary>
        public void RunInBackground(Action method, CancellationToken cancellationToken = default) =>
            Dispatcher.Invoke(method, DispatcherPriority.Background, cancellationToken);

        public void RunInBackgroundAsync(Action method, CancellationToken cancellationToken = default) =>
            Dispatcher.InvokeAsync(method, DispatcherPriority.Background, cancellationToken);

        public void ShowInformationDialog(string message, string title) =>
            Show(RootWindow, message, title, MessageBoxButton.OK, MessageBoxImage.Information);

        public void ShowInformationDialogOnDesktop(string message, string title) =>
            Show(null, message, title, MessageBoxButton.OK, MessageBoxImage.Information);

        public MessageBoxResult ShowConfirmDialog(string message, string title) =>
            Show(RootWindow, message, title, MessageBoxButton.YesNo, MessageBoxImage.Question);

        public MessageBoxResult ShowConfirmDialogOnDesktop(string message, string title) =>
            Show(null, message, title, MessageBoxButton.YesNo, MessageBoxImage.Question);

        public void ShowErrorDialog(string message, string title) =>
            Show(RootWindow, message, title, MessageBoxButton.OK, MessageBoxImage.Error);

        public void ShowErrorDialogOnDesktop(string message, string title) =>
            Show(null, message, title, MessageBoxButton.OK, MessageBoxImage.Error);

        /// <summary>
        /// The exit code, when given, becomes the status the bootstrapper quits with; ending the
        /// dispatcher lets the bootstrapper's Run go on to quit.
        /// </summary>
        public void Shutdown(int? exitCode = null)
        {
            if (exitCode.HasValue)
            {
                _contextHelper.ApplyStatus = exitCode.Value;
            }
            Dispatcher.InvokeShutdown();
        }

        private MessageBoxResult Show(Window owner, string message, string title, MessageBoxButton buttons, MessageBoxImage image)
        {
            var result = MessageBoxResult.None;
            Run(() => result = owner != null
                ? MessageBox.Show(owner, message, title, buttons, image)
                : MessageBox.Show(message, title, buttons, image));
            return result;
        }
    }
}
