using System;
using System.ComponentModel.Composition;
using System.Runtime.InteropServices;

namespace Wix.Common.UI
{
    /// <summary>
    /// Writes to the console of the process that started setup. The setup program has no console of
    /// its own, so on Windows it attaches to its parent's once, before the first message.
    /// </summary>
    [Export(typeof(IConsoleLogger))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class ConsoleLogger : IConsoleLogger
    {
        private const int ATTACH_PARENT_PROCESS = -1;

        private static readonly Lazy<bool> _attached = new(() =>
            Environment.OSVersion.Platform == PlatformID.Win32NT && AttachConsole(ATTACH_PARENT_PROCESS));

        public void WriteLog(string message)
        {
            _ = _attached.Value;
            Console.WriteLine(message);
        }

        [DllImport("kernel32.dll", SetLastError = true)]
        private static extern bool AttachConsole(int processId);
    }
}
