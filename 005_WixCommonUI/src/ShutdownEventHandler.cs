/*
 * Handles the engine's shutdown notification: it logs the shutdown, then asks the engine to
 * restart the machine when the shared context says a restart was confirmed.
 */
using System;
using System.ComponentModel.Composition;
using Prism.Events;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    [Export(typeof(IEventHandler<ShutdownEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class ShutdownEventHandler
        : IEventHandler<ShutdownEventArgs>
    {
        private readonly IContextHelper _contextHelper;

        [ImportingConstructor]
        public ShutdownEventHandler(IContextHelper contextHelper)
        {
            _contextHelper = contextHelper;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, ShutdownEventArgs args)
        {
            if (engine is null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args is null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            engine.LogInformation("Bootstrapper shutting down");

            if (_contextHelper.RestartConfirmed)
            {
                // RestartConfirmed is read from the shared IContextHelper, so whatever sets it
                // must do so before shutdown; when it is false, Action keeps whatever value it
                // already had.
                args.Action = BOOTSTRAPPER_SHUTDOWN_ACTION.Restart;
            }
        }
    }
}
