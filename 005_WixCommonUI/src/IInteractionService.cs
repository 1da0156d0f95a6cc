/*
 * Groups UI interaction around a root window, its handle and its dispatcher. It runs actions in
 * the foreground or in the background, either blocking or not, and shows information, confirm and
 * error dialogs owned by the window or on the desktop. It also shuts down with an optional exit
 * code.
 */
using System;
using System.Threading;
using System.Windows;
using System.Windows.Threading;

namespace Wix.Common.UI
{
    public interface IInteractionService
    {
        Window RootWindow { get; set; }

        IntPtr RootWindowHandle { get; set; }

        Dispatcher Dispatcher { get; set; }

        void Run(Action method);

        void RunAsync(Action method);

        /// <summary>
        /// The token defaults to default(CancellationToken), which can never be cancelled, so
        /// callers that omit it cannot stop the work.
        /// </summary>
        void RunInBackground(Action method, CancellationToken cancellationToken = default);

        void RunInBackgroundAsync(Action method, CancellationToken cancellationToken = default);

        void ShowInformationDialog(string message, string title);

        void ShowInformationDialogOnDesktop(string message, string title);

        MessageBoxResult ShowConfirmDialog(string message, string title);

        MessageBoxResult ShowConfirmDialogOnDesktop(string message, string title);

        void ShowErrorDialog(string message, string title);

        void ShowErrorDialogOnDesktop(string message, string title);

        void Shutdown(int? exitCode = null);
    }
}
