/*
 * Reacts to the end of update detection by updating the shared BootstrapperUpdateState. A failed
 * check with a negative status marks the state Failed and starts detection again, and because the
 * state is then Failed, that second pass cannot restart it once more. Otherwise the state drops
 * back to Unknown for non-interactive or uninstall runs, or when the check never got past
 * Initializing or Checking.
 */
using System;
using System.ComponentModel.Composition;
using Prism.Events;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    [Export(typeof(IEventHandler<DetectUpdateCompleteEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class DetectUpdateCompleteEventHandler
        : IEventHandler<DetectUpdateCompleteEventArgs>
    {
        private readonly IContextHelper _contextHelper;

        [ImportingConstructor]
        public DetectUpdateCompleteEventHandler(IContextHelper contextHelper)
        {
            _contextHelper = contextHelper;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, DetectUpdateCompleteEventArgs args)
        {
            if (engine is null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args is null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            engine.LogDebug("Bootstrapper event DetectUpdateComplete!");

            if (_contextHelper.BootstrapperUpdateState != BootstrapperUpdateState.Failed && args.Status < 0)
            {
                // A negative status is a failing HRESULT printed as eight hex digits; e.g.
                // -2147467259 is logged as 80004005.
                engine.LogInformation($"Failed to detect updates, status: {args.Status:X8}");
                _contextHelper.BootstrapperUpdateState = BootstrapperUpdateState.Failed;
                // Detect runs again while the state is Failed, so on the next DetectUpdateComplete
                // the first condition is false and no further detect is started.
                engine.Detect();

                return;
            }

            //Make sure the state is reset if we are not rerunning detect otherwise the UI will be stuck
            //with some kind of current state in silent mode and the user will be unable to install without restarting
            if ((!command.IsInteractive() || command.Action == LaunchAction.Uninstall) ||
                 _contextHelper.BootstrapperUpdateState == BootstrapperUpdateState.Initializing ||
                 _contextHelper.BootstrapperUpdateState == BootstrapperUpdateState.Checking)
            {
                // In interactive install runs Available, Current and Failed are kept here so the
                // UI can still show them.
                _contextHelper.BootstrapperUpdateState = BootstrapperUpdateState.Unknown;
            }
        }
    }
}
