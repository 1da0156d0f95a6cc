// Stand-in for CefSharp (the embedded Chromium browser): a plain WinForms control that takes the URL
// and shows it; no page is rendered and no script runs. Only the members that ChromiumBrowser calls.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CefSharp
{
    public enum LogSeverity { Default, Verbose, Info, Warning, Error, Disable = 99 }

    public enum KeyType { RawKeyDown, KeyDown, KeyUp, Char }

    [Flags]
    public enum CefEventFlags { None = 0, ShiftDown = 2, ControlDown = 4, AltDown = 8 }

    public interface IBrowser { }

    public interface IWebBrowser
    {
        string Address { get; }
    }

    public interface IKeyboardHandler
    {
        bool OnPreKeyEvent(IWebBrowser browserControl, IBrowser browser, KeyType type, int windowsKeyCode, int nativeKeyCode, CefEventFlags modifiers, bool isSystemKey, ref bool isKeyboardShortcut);
        bool OnKeyEvent(IWebBrowser browserControl, IBrowser browser, KeyType type, int windowsKeyCode, int nativeKeyCode, CefEventFlags modifiers, bool isSystemKey);
    }

    public class BindingOptions
    {
        public static BindingOptions DefaultBinder { get; } = new BindingOptions();
    }

    public class JavascriptBindingSettings
    {
        public bool LegacyBindingEnabled { get; set; }
    }

    public class JavascriptObjectRepository
    {
        public JavascriptBindingSettings Settings { get; } = new JavascriptBindingSettings();
        public IDictionary<string, object> Objects { get; } = new Dictionary<string, object>();

        public void Register(string name, object objectToBind, bool isAsync = false, BindingOptions options = null) => Objects[name] = objectToBind;

        public bool UnRegister(string name) => Objects.Remove(name);
    }

    public abstract class CefSettingsBase
    {
        public string CachePath { get; set; }
        public string LogFile { get; set; }
        public LogSeverity LogSeverity { get; set; }
    }

    public static class Cef
    {
        public static bool IsInitialized { get; private set; }

        public static bool Initialize(CefSettingsBase settings) => IsInitialized = true;

        public static void Shutdown() => IsInitialized = false;
    }

    public static class WebBrowserExtensions
    {
        /// <summary>
        /// The body is empty, so no script runs; CefSharp runs the script in the page's main frame.
        /// </summary>
        public static void ExecuteScriptAsync(this IWebBrowser browser, string script) { }

        /// <summary>
        /// Nothing opens here; CefSharp shows a DevTools window.
        /// </summary>
        public static void ShowDevTools(this IWebBrowser browser) { }
    }
}

namespace CefSharp.WinForms
{
    public class CefSettings : CefSettingsBase { }

    public class ChromiumWebBrowser : Label, IWebBrowser
    {
        public ChromiumWebBrowser(string address)
        {
            Dock = DockStyle.Fill;
            Load(address);
        }

        public string Address { get; private set; }
        public bool IsBrowserInitialized => IsHandleCreated;
        public IKeyboardHandler KeyboardHandler { get; set; }
        public JavascriptObjectRepository JavascriptObjectRepository { get; } = new JavascriptObjectRepository();

        public event EventHandler FrameLoadEnd;

        public void Load(string url)
        {
            Address = url;
            Text = url;
            // FrameLoadEnd fires at once and synchronously, so the call made from the constructor
            // reaches no handler; CefSharp raises it later, once the frame has finished loading.
            FrameLoadEnd?.Invoke(this, EventArgs.Empty);
        }
    }
}
