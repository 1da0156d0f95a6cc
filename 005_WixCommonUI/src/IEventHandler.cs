/*
 * Handles one engine event args type, receiving the bootstrapper command and engine with the
 * arguments.
 */
using System;

using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public interface IEventHandler<T> where T : EventArgs
    {
        void Handle(IBootstrapperCommand command, IEngine engine, T args);
    }
}
