using System;
using System.Runtime.InteropServices;
using System.Text;

namespace Wix.Common.UI
{
    /// <summary>
    /// Gives the standard message boxes of this thread localised button captions. Windows draws those
    /// buttons itself in the system language, so a hook on the thread renames them each time a message
    /// box dialog opens.
    /// </summary>
    public static class MessageBoxManager
    {
        private const int WH_CALLWNDPROCRET = 12;
        private const int WM_INITDIALOG = 0x0110;
        private const int IDOK = 1;
        private const int IDCANCEL = 2;
        private const int IDYES = 6;
        private const int IDNO = 7;

        private delegate IntPtr HookProc(int nCode, IntPtr wParam, IntPtr lParam);

        // Held in a field so the collector keeps the delegate alive while Windows calls it.
        private static readonly HookProc _hookProc = MessageBoxHookProc;
        private static IntPtr _hook = IntPtr.Zero;

        public static string OK { get; set; } = "&OK";
        public static string Cancel { get; set; } = "&Cancel";
        public static string Yes { get; set; } = "&Yes";
        public static string No { get; set; } = "&No";

        /// <summary>
        /// Takes the captions from the MessageBox_* resources (missing ones keep their text) and
        /// installs the hook if it is not in place yet.
        /// </summary>
        public static void Localize(ResourceHelper resourceHelper)
        {
            Yes = resourceHelper["MessageBox_Yes"] ?? Yes;
            No = resourceHelper["MessageBox_No"] ?? No;
            Cancel = resourceHelper["MessageBox_Cancel"] ?? Cancel;
            Register();
        }

        public static void Register()
        {
            if (_hook != IntPtr.Zero)
            {
                return;
            }
            _hook = SetWindowsHookEx(WH_CALLWNDPROCRET, _hookProc, IntPtr.Zero, GetCurrentThreadId());
        }

        public static void Unregister()
        {
            if (_hook == IntPtr.Zero)
            {
                return;
            }
            UnhookWindowsHookEx(_hook);
            _hook = IntPtr.Zero;
        }

        private static IntPtr MessageBoxHookProc(int nCode, IntPtr wParam, IntPtr lParam)
        {
            if (nCode >= 0)
            {
                var message = (CWPRETSTRUCT)Marshal.PtrToStructure(lParam, typeof(CWPRETSTRUCT));
                if (message.message == WM_INITDIALOG && IsMessageBox(message.hwnd))
                {
                    SetDlgItemText(message.hwnd, IDOK, OK);
                    SetDlgItemText(message.hwnd, IDCANCEL, Cancel);
                    SetDlgItemText(message.hwnd, IDYES, Yes);
                    SetDlgItemText(message.hwnd, IDNO, No);
                }
            }
            return CallNextHookEx(_hook, nCode, wParam, lParam);
        }

        /// <summary>
        /// Message boxes are dialogs of the system class "#32770".
        /// </summary>
        private static bool IsMessageBox(IntPtr hwnd)
        {
            var className = new StringBuilder(10);
            GetClassName(hwnd, className, className.Capacity);
            return className.ToString() == "#32770";
        }

        [StructLayout(LayoutKind.Sequential)]
        private struct CWPRETSTRUCT
        {
            public IntPtr lResult;
            public IntPtr lParam;
            public IntPtr wParam;
            public uint message;
            public IntPtr hwnd;
        }

        [DllImport("user32.dll")]
        private static extern IntPtr SetWindowsHookEx(int idHook, HookProc lpfn, IntPtr hInstance, int threadId);

        [DllImport("user32.dll")]
        private static extern bool UnhookWindowsHookEx(IntPtr idHook);

        [DllImport("user32.dll")]
        private static extern IntPtr CallNextHookEx(IntPtr idHook, int nCode, IntPtr wParam, IntPtr lParam);

        [DllImport("user32.dll", CharSet = CharSet.Auto)]
        private static extern int GetClassName(IntPtr hWnd, StringBuilder lpClassName, int nMaxCount);

        [DllImport("user32.dll", CharSet = CharSet.Auto)]
        private static extern bool SetDlgItemText(IntPtr hWnd, int nIDDlgItem, string lpString);

        [DllImport("kernel32.dll")]
        private static extern int GetCurrentThreadId();
    }
}
