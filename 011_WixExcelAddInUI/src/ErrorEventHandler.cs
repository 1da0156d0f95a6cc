/*
 * Handles error notifications from the bootstrapper engine: it logs each error to the console
 * logger and the engine log, then decides the reply written to args.Result. Cancellation, error
 * code 1223 during a feature change, HTTP authentication errors and non-interactive runs are
 * settled without a dialog. Otherwise a modal message box is shown through the interaction
 * service, and its answer is passed back only when the engine's UI hint named a button set the box
 * can show. One shared instance is exported, so calls are serialised by a lock.
 */
using System;
using System.ComponentModel.Composition;
using System.Linq;
using System.Windows;
using Wix.Common.UI;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.ExcelAddIn.UI
{
    [Export(typeof(IEventHandler<ErrorEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class ErrorEventHandler : IEventHandler<ErrorEventArgs>
    {
        private readonly IContextHelper _contextHelper;
        private readonly IInteractionService _interactionService;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;
        private readonly IConsoleLogger _consoleLogger;

        [ImportingConstructor]
        public ErrorEventHandler(
            IContextHelper contextHelper,
            IInteractionService interactionService,
            IWixBuiltInVariablesRepository wixBuiltInVariablesRepository,
            IConsoleLogger consoleLogger)
        {
            _contextHelper = contextHelper;
            _interactionService = interactionService;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
            _consoleLogger = consoleLogger;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, ErrorEventArgs args)
        {
            if (command is null)
            {
                throw new ArgumentNullException(nameof(command));
            }

            if (engine is null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args is null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            engine.LogDebug("Bootstrapper event Error");

            // Serialises error handling on the single shared instance, so dialogs and log pairs
            // from concurrent callbacks cannot interleave.
            lock (this)
            {
                try
                {
                    _consoleLogger.WriteLog(args.ErrorMessage);

                    engine.LogError($"Bootstrapper received error code {args.ErrorCode}: {args.ErrorMessage}");

                    // A pending cancel wins over every later rule, so the engine is told to cancel
                    // instead of retrying or showing a dialog.
                    if (_contextHelper.CancelRequested)
                    {
                        args.Result = Result.Cancel;
                        return;
                    }

                    // Error code 1223 during a feature change returns without setting Result, so
                    // the engine's default reply stands.
                    if (_contextHelper.BurnInstallationState == BurnInstallationState.ChangingFeatures &&
                        args.ErrorCode == 1223)
                    {
                        return;
                    }

                    // Authentication failures are answered with TryAgain without asking the user.
                    if (args.ErrorType == ErrorType.HttpServerAuthentication || args.ErrorType == ErrorType.HttpProxyAuthentication)
                    {
                        args.Result = Result.TryAgain;
                        return;
                    }

                    // Without interaction, Result stays untouched and the engine's default
                    // decision applies.
                    if (!command.IsInteractive())
                    {
                        return;
                    }

                    MessageBoxResult result = MessageBoxResult.None;
                    // For example, a UIHint of 0x31 gives 1, which is MessageBoxButton.OKCancel. A
                    // hint that gives 2 matches no WPF button value, so it falls back to OK below.
                    var uiHint = args.UIHint & 0xF; // Mask off the high bits.

                    // If the UIHint value represents a valid value from the MessageBoxButton enum.
                    var validButtons = typeof(MessageBoxButton).GetEnumValues().Cast<int>();
                    MessageBoxButton messageBoxButton;
                    if (validButtons.Contains(uiHint))
                    {
                        messageBoxButton = (MessageBoxButton)uiHint;
                    }
                    else
                    {
                        messageBoxButton = MessageBoxButton.OK;
                    }

                    // The dialog is shown through the interaction service with the root window as
                    // owner; Run waits for it, so result is read after the user answered.
                    _interactionService.Run(() =>
                    {
                        var wixBundleName = _wixBuiltInVariablesRepository.WixBundleName;
                        result = MessageBox.Show(
                            _interactionService.RootWindow,
                            args.ErrorMessage,
                            string.Format(Localisation.BootstrapperManager_InstallErrorMessageTitle, wixBundleName),
                            messageBoxButton, MessageBoxImage.Error);
                    });

                    // The answer is passed back only when the hint itself was a valid button set,
                    // cast by numeric value to Result. After the OK fallback the user's click is
                    // not reported, and Result keeps its prior value.
                    if (uiHint == (int)messageBoxButton)
                    {
                        args.Result = (Result)result;
                    }
                }
                finally
                {
                    // Runs on every exit path, including the early returns, so each logged error
                    // is paired with a handled entry.
                    engine.LogError($"Bootstrapper handled error {args.ErrorCode}: {args.ErrorMessage}");
                }
            }
        }
    }
}
