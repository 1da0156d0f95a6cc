/*
 * Hosts a CefSharp browser in its own WinForms dialog and connects it to an Excel cell.
 * LoadBrowser initializes Cef once per process, then either reloads the open window or starts a
 * thread whose Run shows the dialog and, when it closes, tears it down. Static fields are shared
 * between the static entry points, the form and the nested JavaScript handler, so at most one
 * window exists at a time. Page scripts call back through the "chromiumBrowser" binding: a
 * successful save rewrites the stored cell's formula, and a view load clicks the page's toggle
 * buttons.
 */
using CefSharp;
using CefSharp.WinForms;
using ChromiumBrowser.Properties;
using Microsoft.Office.Interop.Excel;
using System;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;

namespace ChromiumBrowser
{
    public class CBrowser : Form
    {
        /// <summary>
        /// The single open window, reached by the static methods and the keyboard handler; Run sets
        /// it and clears it again.
        /// </summary>
        private static CBrowser _cBrowser;
        private ChromiumWebBrowser _chromiumBrowser;
        private static String _url;
        /// <summary>
        /// Read by the nested JavaScript handler when the page reports a save; null disables the
        /// cell refresh.
        /// </summary>
        internal static Range _dataEntryCell;
        internal static String _dataEntryCellFormulaToEvaluate;
        private static String _filesPath;
        private static bool _isSage;
        private static bool _isRunning;
        /// <summary>
        /// False between the thread starting and the browser finishing initialization, so
        /// LoadBrowser calls in that window rely on _isRunning instead.
        /// </summary>
        public static bool isOpened { 
            get {
                return _cBrowser != null && _cBrowser._chromiumBrowser != null && _cBrowser._chromiumBrowser.IsBrowserInitialized;
            } 
        }
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Always stores the url and cell fields, even when only reloading an open window, so a
        /// later save refreshes the newest cell.
        /// </summary>
        public static void LoadBrowser(String urlToLoad, Range dataEntryCell, String dataEntryCellFormulaToEvaluate, String cachePath, bool isSage) {
            _url = urlToLoad;
            _dataEntryCell = dataEntryCell;
            _dataEntryCellFormulaToEvaluate = dataEntryCellFormulaToEvaluate;
            // Settings, cache folder and _isSage are fixed on the first call only; later calls'
            // cachePath and isSage are ignored.
            if(Cef.IsInitialized != true)
            {
                // A null cachePath falls back to the startup folder, so "X" becomes "X\Chromium".
                _filesPath = Path.Combine(cachePath ?? System.Windows.Forms.Application.StartupPath, "Chromium");
                try
                {
                    // delete all leftover files, due to previous crashes
                    if (Directory.Exists(_filesPath))
                    {
                        Directory.Delete(_filesPath, true);
                    }
                }
                catch (Exception)
                {
                }
                var settings = new CefSettings();
                settings.CachePath = _filesPath + "//Cache";
                settings.LogFile = _filesPath + "//logs.txt";
                settings.LogSeverity = LogSeverity.Error;
                _isSage = isSage;
                Cef.Initialize(settings);
            }

            // An open window is reused: the new url is loaded into it rather than opening a second
            // one.
            if (isOpened)
            {
                _cBrowser._chromiumBrowser.Load(_url);
                _cBrowser.BringToFront();
            }
            else if (!_isRunning) { 
                // Set before the thread starts so repeated calls while the dialog is still being
                // built do not start another window.
                _isRunning = true;
                new Thread(Run).Start();
            }
        }

        public static void LoadBrowser(string urlToLoad)
        {
            LoadBrowser(urlToLoad, null, null, null, false);
        }

        /// <summary>
        /// Cef.Shutdown runs before the folder is deleted; a failed delete is swallowed and is
        /// retried by the cleanup in LoadBrowser on the next initialization.
        /// </summary>
        public static void DisposeResources() {
            // Shutdown CefSharp
            if (Cef.IsInitialized == true)
            {
                Cef.Shutdown();
                try
                {
                    if (Directory.Exists(_filesPath))
                    {
                        Directory.Delete(_filesPath, true);
                    }
                }
                catch (Exception)
                {
                }
            }
        }
        
        static void Run()
        {
            _cBrowser = new CBrowser(_url);
            // Returns only when the window closes; the binding is then removed, the form disposed
            // and the static cleared so isOpened reports false.
            _cBrowser.ShowDialog();
            _cBrowser._chromiumBrowser.JavascriptObjectRepository.UnRegister("chromiumBrowser");
            _cBrowser.Dispose();
            _cBrowser = null;
            _isRunning = false;
        }

        /// <summary>
        /// Does nothing while no initialized window exists.
        /// </summary>
        public static void showDevTools() {
            if (isOpened) {
                _cBrowser._chromiumBrowser.ShowDevTools();
            }
        }

        private CBrowser()
        {

        }

        /// <summary>
        /// InitBrowser must run before Controls.Add, as it creates the control being added; size
        /// and title here replace the defaults from InitializeComponent.
        /// </summary>
        private CBrowser(String url)
        {
            InitializeComponent();
            InitBrowser(url);
            Size = new Size(992, 600);
            this.Controls.Add(_chromiumBrowser);
            CenterToParent();
            if (_isSage)
            {
                this.Icon = Resources.AppIcon_202211;
                this.Text = "Sage Enterprise Intelligence";
            }
            else
            {
                this.Icon = Icon.FromHandle(Resources.dratalia_logo_small.GetHicon());
                this.Text = "Dratalia";
            }

        }

        private void InitBrowser(String url)
        {
            _chromiumBrowser = new ChromiumWebBrowser(url);
            // Legacy binding lets page scripts call the global "chromiumBrowser" object directly;
            // the registered name must match the one Run unregisters and the one the injected
            // script uses.
            _chromiumBrowser.JavascriptObjectRepository.Settings.LegacyBindingEnabled = true;
            _chromiumBrowser.JavascriptObjectRepository.Register("chromiumBrowser", new JavascriptEventsHandler(_chromiumBrowser), isAsync: true, options: BindingOptions.DefaultBinder);
            // Each finished frame load injects the listener script again, guarded by the page
            // flag.
            _chromiumBrowser.FrameLoadEnd += registerJavascriptEventListener;

            //Allow keyboard shortcut
            IKeyboardHandler _keyboardHandler = new KeyboardHandler();
            _chromiumBrowser.KeyboardHandler = _keyboardHandler;
        }

        private void registerJavascriptEventListener(Object sender, EventArgs e){
            // Runs on every frame load; the page flag keeps one save listener and one viewloaded
            // handler per page, as a new function object per run would not match the old one.
            String script = @"if (!window.chromiumBrowserListeners) { window.chromiumBrowserListeners = true; ";
            script += @"function refreshDataEntryExcel(){ chromiumBrowser.refreshDataEntryCell()}; ";
            script += "function hideGroupsAndFilters(){ chromiumBrowser.hideGroupsAndFilter()}; ";
            script += @"document.addEventListener(""saveDataEntrySuccessful"", refreshDataEntryExcel);";
            script += @"$(document).on(""viewloaded"", hideGroupsAndFilters); }";
            _chromiumBrowser.ExecuteScriptAsync(script);
        }

        /// <summary>
        /// Clicks the page's .SaveDataEntry element only if one exists; a save the page reports as
        /// successful then comes back through refreshDataEntryCell.
        /// </summary>
        public static void saveDataEntry() {
            String script = @"var savebutton = $("".SaveDataEntry""); if ( savebutton[0]) { savebutton.trigger(""click""); }";
            _cBrowser._chromiumBrowser.ExecuteScriptAsync(script);
        }

        private static void executeAlert(String messsage)
        {
            String safeMessage = (messsage ?? "").Replace("\\", "\\\\").Replace("'", "\\'").Replace("\r", "\\r").Replace("\n", "\\n");
            String script = "alert('"+safeMessage+"') ";
            _cBrowser._chromiumBrowser.ExecuteScriptAsync(script);
        }

        public void saveData_Clicked(Object sender, EventArgs e)
        {
            String script = @"var savebutton = $("".SaveDataEntry""); if ( savebutton[0]) { savebutton.trigger(""click""); }";
            _chromiumBrowser.ExecuteScriptAsync(script);
        }

        private void hideMenus()
        {
            String script = @"$("".sidebarView"").fadeOut(""fast""); $("".filter-bar"").fadeOut(""fast"");";
            _chromiumBrowser.ExecuteScriptAsync(script);
        }

        protected override void Dispose(Boolean disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);

        }

        /// <summary>
        /// Base layout only; size, icon and title are set afterwards by the constructor.
        /// </summary>
        private void InitializeComponent()
        {
            SuspendLayout();
            // 
            // CBrowser
            // 
            AutoScaleDimensions = new SizeF(8F, 16F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(282, 255);
            Name = "CBrowser";
            Text = "Sage Enterprise Intelligence";
            ResumeLayout(false);
        }

        //Private inner class
        private class JavascriptEventsHandler{
            /// <summary>
            /// Kept so handler methods can run scripts in the same browser that raised the call.
            /// </summary>
            private ChromiumWebBrowser _chromiumBrowser;

            public JavascriptEventsHandler(ChromiumWebBrowser chromiumBrowser) {
                this._chromiumBrowser = chromiumBrowser;
            }

            /// <summary>
            /// Writes the stored formula into the cell, then restores the previous formula in
            /// finally, so the cell keeps its original formula even if the write throws.
            /// </summary>
            public void refreshDataEntryCell() {
                if (_dataEntryCell != null && _dataEntryCellFormulaToEvaluate != null)
                {
                    String oldFormula = (String)_dataEntryCell.Formula;
                    try
                    {
                        _dataEntryCell.Formula = _dataEntryCellFormulaToEvaluate;
                    }
                    finally { 
                        _dataEntryCell.Formula = oldFormula;
                    }
                }
            }

            /// <summary>
            /// Clicks each toggle present, in the order groups, pivots, columns, filters; a missing
            /// button is skipped.
            /// </summary>
            public void hideGroupsAndFilter() {
                String script = @"var toggleGroups = $("".toggleGroupsBtn""); var toggleFilters = $("".toggleFiltersBtn""); var togglePivots = $("".togglePivotsBtn""); var toggleColumns = $("".toggleColumnsBtn""); if ( toggleGroups[0]) { toggleGroups.trigger(""click""); }if ( togglePivots[0]) { togglePivots.trigger(""click""); }if ( toggleColumns[0]) { toggleColumns.trigger(""click""); }if ( toggleFilters[0]) { toggleFilters.trigger(""click""); }";
                _chromiumBrowser.ExecuteScriptAsync(script);
            }
        }
    }

    public class KeyboardHandler: IKeyboardHandler
    {
        /// <summary>
        /// Returning false lets every key reach the page and then OnKeyEvent.
        /// </summary>
        public bool OnPreKeyEvent(IWebBrowser browserControl, IBrowser browser, KeyType type, int windowsKeyCode, int nativeKeyCode, CefEventFlags modifiers, bool isSystemKey, ref bool isKeyboardShortcut)
        {
            return false;
        }

        public bool OnKeyEvent(IWebBrowser browserControl, IBrowser browser, KeyType type, int windowsKeyCode, int nativeKeyCode, CefEventFlags modifiers, bool isSystemKey)
        {
            if (type == KeyType.KeyUp)
            {
                // Windows key code 83 is S; Ctrl, Shift and Alt must match exactly, so Ctrl+Shift+S
                // does not save, while lock flags are ignored.
                if (windowsKeyCode == 83 && (modifiers & (CefEventFlags.ControlDown | CefEventFlags.ShiftDown | CefEventFlags.AltDown)) == CefEventFlags.ControlDown)//S
                {
                    CBrowser.saveDataEntry();
                }

                // Ctrl+D, under the same exact-modifier test, opens developer tools if a window is
                // open.
                if (windowsKeyCode == 68 && (modifiers & (CefEventFlags.ControlDown | CefEventFlags.ShiftDown | CefEventFlags.AltDown)) == CefEventFlags.ControlDown)//D
                {
                    CBrowser.showDevTools();
                }
            }

            // False leaves the key to the browser's normal handling even after a shortcut ran.
            return false; //Return true if handled
        }
    }
}
