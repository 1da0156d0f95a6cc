/*
 * Answers whether the engine's command shows UI: IsInteractive is true only for full display,
 * while IsUIVisible also counts passive display. Both throw ArgumentNullException on a null
 * command.
 */
using System;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public static class CommandExtensions
    {
        public static bool IsInteractive(this IBootstrapperCommand command)
        {
            if (command is null)
            {
                throw new ArgumentNullException(nameof(command));
            }

            return command.Display == Display.Full;
        }

        public static bool IsUIVisible(this IBootstrapperCommand command)
        {
            if (command is null)
            {
                throw new ArgumentNullException(nameof(command));
            }

            return command.Display == Display.Full || command.Display == Display.Passive;
        }
    }
}
