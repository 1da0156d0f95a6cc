// Stand-in for WixToolset.BootstrapperApplicationApi (the WiX Burn engine's API for a managed
// bootstrapper application): the engine itself, in-process. It keeps the bundle variables, evaluates
// conditions and compares versions, and runs detect, plan and apply over the packages and related
// bundles it is given (what Burn would find on the machine), raising the application's events as it
// goes. As in Burn, Detect, Plan and Apply return at once and run in turn on the engine's own thread,
// which raises the events; nothing is installed: applying a package only changes its recorded state.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Text.RegularExpressions;

namespace WixToolset.BootstrapperApplicationApi
{
    public interface IEngine
    {
        void Log(LogLevel level, string message);
        string GetVariableString(string name);
        void SetVariableString(string name, string value, bool formatted);
        long GetVariableNumeric(string name);
        void SetVariableNumeric(string name, long value);
        string GetVariableVersion(string name);
        void SetVariableVersion(string name, string value);
        int CompareVersions(string version1, string version2);
        bool EvaluateCondition(string condition);
        void Detect();
        void Plan(LaunchAction action);
        void Apply(IntPtr hwndParent);
        void Quit(int exitCode);
        void SetUpdate(string localSource, string downloadSource, long size, UpdateHashType hashType, string hash, string updatePackageId);
        void CloseSplashScreen();
    }

    /// <summary>A package of the bundle as found on the machine. A non-zero ExecuteErrorCode makes executing it fail with that Windows Installer error.</summary>
    public class BundlePackage
    {
        public string Id { get; set; }
        public PackageState State { get; set; } = PackageState.Absent;
        public IList<string> Features { get; } = new List<string>();
        public int ExecuteErrorCode { get; set; }
        public bool RestartRequired { get; set; }
    }

    /// <summary>Another bundle registered on the machine that relates to this one.</summary>
    public class RelatedBundle
    {
        public string ProductCode { get; set; }
        public RelationType RelationType { get; set; } = RelationType.Upgrade;
        public string Version { get; set; }
    }

    /// <summary>An update the bundle's update feed offers, or the one the application chose by SetUpdate.</summary>
    public class BundleUpdate
    {
        public string Location { get; set; }
        public long Size { get; set; }
        public UpdateHashType HashType { get; set; }
        public string Hash { get; set; }
        public string Version { get; set; }
    }

    public class Engine : IEngine
    {
        private enum Kind { String, Numeric, Version }

        private sealed class Variable
        {
            public Kind Kind;
            public string Text;
            public long Number;
            public bool Formatted;
        }

        private readonly Dictionary<string, Variable> _variables = new(StringComparer.Ordinal);
        private readonly Dictionary<BundlePackage, RequestState> _plannedPackages = new();
        private readonly Dictionary<RelatedBundle, RequestState> _plannedBundles = new();
        private readonly object _logLock = new();
        private readonly Queue<Action> _work = new();
        private Thread _thread;
        private ExceptionDispatchInfo _failure;

        public Engine()
        {
            SetVariableNumeric("WixBundleInstalled", 0);
            SetVariableVersion("WixBundleVersion", "0.0.0.0");
            SetVariableNumeric("SystemLanguageId", CultureInfo.InstalledUICulture.LCID);
            var programFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles);
            SetVariableString("ProgramFiles64Folder", programFiles.Length == 0 ? string.Empty : programFiles.TrimEnd('\\') + "\\", false);
            if (Environment.OSVersion.Platform == PlatformID.Win32NT && Environment.Is64BitOperatingSystem)
            {
                var os = Environment.OSVersion.Version;
                SetVariableVersion("VersionNT64", $"{os.Major}.{os.Minor}.{os.Build}.0");
            }
        }

        public IList<BundlePackage> Packages { get; } = new List<BundlePackage>();

        public IList<RelatedBundle> RelatedBundles { get; } = new List<RelatedBundle>();

        /// <summary>What the update feed offers; null when the bundle has no update.</summary>
        public BundleUpdate Update { get; set; }

        /// <summary>The update the application registered with SetUpdate.</summary>
        public BundleUpdate SelectedUpdate { get; private set; }

        public int? ExitCode { get; private set; }

        public BOOTSTRAPPER_SHUTDOWN_ACTION ShutdownAction { get; internal set; }

        internal BootstrapperApplication Application { get; set; }

        public void Log(LogLevel level, string message)
        {
            var line = $"[{DateTime.Now:HH:mm:ss}] {level}: {message}";
            var logFile = _variables.TryGetValue("WixBundleLog", out var log) ? log.Text : null;
            if (string.IsNullOrEmpty(logFile))
            {
                Trace.WriteLine(line);
                return;
            }
            lock (_logLock)
            {
                File.AppendAllText(logFile, line + Environment.NewLine);
            }
        }

        public string GetVariableString(string name)
        {
            // An unset name gives null here, and 0 from GetVariableNumeric; the API's engine
            // throws for a variable that does not exist.
            if (!_variables.TryGetValue(name, out var variable))
            {
                return null;
            }
            if (variable.Kind == Kind.Numeric)
            {
                return variable.Number.ToString(CultureInfo.InvariantCulture);
            }
            return variable.Formatted ? Format(variable.Text) : variable.Text;
        }

        public void SetVariableString(string name, string value, bool formatted)
        {
            SetVariable(name, value == null ? null : new Variable { Kind = Kind.String, Text = value, Formatted = formatted });
        }

        public long GetVariableNumeric(string name)
        {
            if (!_variables.TryGetValue(name, out var variable))
            {
                return 0;
            }
            return variable.Kind == Kind.Numeric ? variable.Number
                : long.TryParse(GetVariableString(name), NumberStyles.Integer, CultureInfo.InvariantCulture, out var number) ? number : 0;
        }

        public void SetVariableNumeric(string name, long value)
        {
            SetVariable(name, new Variable { Kind = Kind.Numeric, Number = value });
        }

        public string GetVariableVersion(string name)
        {
            var text = GetVariableString(name);
            return text != null && text.StartsWith("v", StringComparison.OrdinalIgnoreCase) ? text.Substring(1) : text;
        }

        public void SetVariableVersion(string name, string value)
        {
            SetVariable(name, value == null ? null : new Variable { Kind = Kind.Version, Text = value.TrimStart('v', 'V') });
        }

        /// <summary>Compares part by part (a leading v is ignored, missing parts count as 0); -1, 0 or 1.</summary>
        public int CompareVersions(string version1, string version2)
        {
            // Each dot-separated part that is not a plain integer counts as 0, so version labels
            // are not compared as Burn compares them: 1.2.3-beta splits into 1, 2 and 0 and sorts
            // below 1.2.1.
            var left = VersionParts(version1);
            var right = VersionParts(version2);
            for (int i = 0; i < Math.Max(left.Length, right.Length); i++)
            {
                long a = i < left.Length ? left[i] : 0, b = i < right.Length ? right[i] : 0;
                if (a != b)
                {
                    return a < b ? -1 : 1;
                }
            }
            return 0;
        }

        public bool EvaluateCondition(string condition)
        {
            if (string.IsNullOrWhiteSpace(condition))
            {
                return true;
            }
            return new ConditionParser(this, condition).Evaluate();
        }

        public void Detect() => Post(DetectNow);

        public void Plan(LaunchAction action) => Post(() => PlanNow(action));

        public void Apply(IntPtr hwndParent) => Post(ApplyNow);

        /// <summary>
        /// For the host's thread (not a handler's): waits until the engine has run all it was asked to,
        /// then rethrows the first exception a handler threw on the engine thread, if any.
        /// </summary>
        public void WaitForIdle()
        {
            lock (_work)
            {
                while (_work.Count > 0)
                {
                    Monitor.Wait(_work);
                }
            }
            Interlocked.Exchange(ref _failure, null)?.Throw();
        }

        private void Post(Action work)
        {
            lock (_work)
            {
                _work.Enqueue(work);
                if (_thread == null)
                {
                    _thread = new Thread(RunEngine) { IsBackground = true, Name = "Engine" };
                    _thread.Start();
                }
                Monitor.PulseAll(_work);
            }
        }

        /// <summary>A handler that throws ends that piece of work; the exception is logged and kept for WaitForIdle.</summary>
        private void RunEngine()
        {
            while (true)
            {
                Action work;
                lock (_work)
                {
                    while (_work.Count == 0)
                    {
                        Monitor.Wait(_work);
                    }
                    work = _work.Peek();
                }

                try
                {
                    work();
                }
                catch (Exception ex)
                {
                    Log(LogLevel.Error, $"The application failed in an engine callback: {ex}");
                    Interlocked.CompareExchange(ref _failure, ExceptionDispatchInfo.Capture(ex), null);
                }

                lock (_work)
                {
                    _work.Dequeue();
                    Monitor.PulseAll(_work);
                }
            }
        }

        private void DetectNow()
        {
            var ba = Application;
            // Only these detect events are raised; Burn also raises DetectPackageBegin and
            // DetectMsiFeature, among others.
            ba.OnDetectBegin(new DetectBeginEventArgs(GetVariableNumeric("WixBundleInstalled") > 0, Packages.Count));

            var updateBegin = new DetectUpdateBeginEventArgs(Update?.Location);
            ba.OnDetectUpdateBegin(updateBegin);
            if (Update != null && !updateBegin.Skip)
            {
                ba.OnDetectUpdate(new DetectUpdateEventArgs(Update.Location, Update.Size, Update.HashType, Update.Hash, Update.Version));
            }
            ba.OnDetectUpdateComplete(new DetectUpdateCompleteEventArgs(0));

            foreach (var bundle in RelatedBundles.ToList())
            {
                ba.OnDetectRelatedBundle(new DetectRelatedBundleEventArgs(bundle.ProductCode, bundle.RelationType, bundle.Version));
            }
            foreach (var package in Packages)
            {
                ba.OnDetectPackageComplete(new DetectPackageCompleteEventArgs(package.Id, 0, package.State));
            }
            ba.OnDetectComplete(new DetectCompleteEventArgs(0));
        }

        /// <summary>Packages are recommended Present for every action but Uninstall (Absent); each planned-present package plans its features Local.</summary>
        private void PlanNow(LaunchAction action)
        {
            var ba = Application;
            _plannedBundles.Clear();
            _plannedPackages.Clear();

            foreach (var bundle in RelatedBundles)
            {
                // Each related bundle is offered RequestState.None, so it is removed only when a
                // handler asks for Absent, whereas Burn itself recommends removing an
                // upgrade-related bundle that the install replaces.
                var args = new PlanRelatedBundleEventArgs(bundle.ProductCode, RequestState.None);
                ba.OnPlanRelatedBundle(args);
                _plannedBundles[bundle] = args.State;
            }

            // Repair and Modify are offered Present as well, where Burn recommends
            // RequestState.Repair for a repair.
            var recommended = action == LaunchAction.Uninstall ? RequestState.Absent : RequestState.Present;
            foreach (var package in Packages)
            {
                var args = new PlanPackageBeginEventArgs(package.Id, package.State, recommended);
                ba.OnPlanPackageBegin(args);
                _plannedPackages[package] = args.State;

                if (args.State == RequestState.Present)
                {
                    foreach (var feature in package.Features)
                    {
                        ba.OnPlanMsiFeature(new PlanMsiFeatureEventArgs(package.Id, feature, FeatureState.Local));
                    }
                }
            }

            ba.OnPlanComplete(new PlanCompleteEventArgs(0));
        }

        /// <summary>
        /// Executes the plan: each package planned Present or Absent takes that state (raising Progress), unless it fails,
        /// which raises Error and stops with HRESULT_FROM_WIN32 of the error (of 1602, user exit, when
        /// the application answers Cancel). On success related bundles planned Absent are removed.
        /// </summary>
        private void ApplyNow()
        {
            var ba = Application;
            ba.OnApplyBegin(new ApplyBeginEventArgs(1));

            int status = 0;
            var restart = ApplyRestart.None;
            var executed = _plannedPackages.Where(p => p.Value is RequestState.Present or RequestState.Absent).ToList();
            foreach (var planned in executed)
            {
                var package = planned.Key;
                // Nothing is cached: no Cache events are raised, and unlike Burn no
                // ExecutePackageComplete follows this event.
                ba.OnExecutePackageBegin(new ExecutePackageBeginEventArgs(package.Id, planned.Value));

                if (package.ExecuteErrorCode != 0)
                {
                    var error = new ErrorEventArgs(ErrorType.WindowsInstaller, package.Id, package.ExecuteErrorCode,
                        $"Package {package.Id} failed with error {package.ExecuteErrorCode}.", 0x1 /* MB_OKCANCEL */);
                    ba.OnError(error);
                    status = HResultFromWin32(error.Result == Result.Cancel ? 1602 : package.ExecuteErrorCode);
                    // The loop stops, but packages already executed keep their new state; Burn
                    // would roll them back within their rollback boundary before reporting the
                    // failure.
                    break;
                }

                package.State = planned.Value == RequestState.Present ? PackageState.Present : PackageState.Absent;
                ba.OnProgress(new ProgressEventArgs(package.Id, 100, (executed.IndexOf(planned) + 1) * 100 / executed.Count));
                if (package.RestartRequired)
                {
                    restart = ApplyRestart.RestartRequired;
                }
            }

            if (status >= 0)
            {
                foreach (var bundle in _plannedBundles.Where(b => b.Value == RequestState.Absent))
                {
                    RelatedBundles.Remove(bundle.Key);
                }
                SetVariableNumeric("WixBundleInstalled", Packages.Any(p => p.State == PackageState.Present) ? 1 : 0);
            }

            ba.OnApplyComplete(new ApplyCompleteEventArgs(status, restart));
        }

        public void Quit(int exitCode) => ExitCode = exitCode;

        public void SetUpdate(string localSource, string downloadSource, long size, UpdateHashType hashType, string hash, string updatePackageId)
        {
            // updatePackageId is ignored and Version stays null; the update is only recorded,
            // never downloaded or run.
            SelectedUpdate = new BundleUpdate { Location = localSource ?? downloadSource, Size = size, HashType = hashType, Hash = hash };
        }

        /// <summary>The stand-in shows no splash screen, so there is none to close.</summary>
        public void CloseSplashScreen()
        {
        }

        private static int HResultFromWin32(int error) => unchecked((int)(0x80070000 | (uint)(error & 0xFFFF)));

        private void SetVariable(string name, Variable variable)
        {
            if (variable == null)
            {
                _variables.Remove(name);
            }
            else
            {
                _variables[name] = variable;
            }
        }

        /// <summary>Replaces each [Name] with that variable's value (unknown names give empty text).</summary>
        private string Format(string value)
        {
            // Only the [Name] form is replaced; Burn's other forms, such as the [\[] escape or
            // [!Name], contain a character outside \w and are left as they are.
            return Regex.Replace(value, @"\[(\w+)\]", m => _variables.TryGetValue(m.Groups[1].Value, out var v)
                ? (v.Kind == Kind.Numeric ? v.Number.ToString(CultureInfo.InvariantCulture) : v.Text)
                : string.Empty);
        }

        private static long[] VersionParts(string version)
        {
            return (version ?? string.Empty).TrimStart('v', 'V').Split('.')
                .Select(part => long.TryParse(part, NumberStyles.Integer, CultureInfo.InvariantCulture, out var n) ? n : 0)
                .ToArray();
        }

        /// <summary>Burn's condition syntax: OR, AND, NOT, parentheses, and = &lt;&gt; &lt; &gt; &lt;= &gt;= between variables, v-versions, numbers and "strings".</summary>
        private sealed class ConditionParser
        {
            private readonly Engine _engine;
            private readonly List<string> _tokens;
            private int _position;

            public ConditionParser(Engine engine, string condition)
            {
                _engine = engine;
                // Burn also has the operators ~=, ~<>, ><, << and >>, which are not tokens here:
                // "A >< B" reads as A > < B, the lone < is looked up as an unset variable, the
                // comparison gives false, and the leftover B makes Evaluate throw FormatException.
                _tokens = Regex.Matches(condition, "\"[^\"]*\"|<>|<=|>=|[()=<>]|[^\\s()=<>\"]+").Cast<Match>().Select(m => m.Value).ToList();
            }

            public bool Evaluate()
            {
                bool result = Or();
                if (_position != _tokens.Count)
                {
                    throw new FormatException($"Unexpected '{_tokens[_position]}' in condition.");
                }
                return result;
            }

            private string Peek => _position < _tokens.Count ? _tokens[_position] : null;

            private bool Keyword(string word)
            {
                if (string.Equals(Peek, word, StringComparison.OrdinalIgnoreCase))
                {
                    _position++;
                    return true;
                }
                return false;
            }

            private bool Or()
            {
                bool value = And();
                while (Keyword("OR"))
                {
                    value |= And();
                }
                return value;
            }

            private bool And()
            {
                bool value = Not();
                while (Keyword("AND"))
                {
                    value &= Not();
                }
                return value;
            }

            private bool Not()
            {
                if (Keyword("NOT"))
                {
                    return !Not();
                }
                if (Keyword("("))
                {
                    bool inner = Or();
                    if (!Keyword(")"))
                    {
                        throw new FormatException("Missing ')' in condition.");
                    }
                    return inner;
                }
                return Comparison();
            }

            private bool Comparison()
            {
                var left = Operand();
                var op = Peek;
                if (op is not ("=" or "<>" or "<" or ">" or "<=" or ">="))
                {
                    return left.Value switch { null => false, long n => n != 0, string s => s.Length > 0, _ => true };
                }
                _position++;
                var right = Operand();
                if (left.Value == null || right.Value == null)
                {
                    return op == "<>";
                }

                int compared = left.IsVersion || right.IsVersion
                    ? _engine.CompareVersions(left.Value.ToString(), right.Value.ToString())
                    : left.Value is long a && right.Value is long b ? a.CompareTo(b)
                    : string.CompareOrdinal(left.Value.ToString(), right.Value.ToString());
                return op switch
                {
                    "=" => compared == 0,
                    "<>" => compared != 0,
                    "<" => compared < 0,
                    ">" => compared > 0,
                    "<=" => compared <= 0,
                    _ => compared >= 0,
                };
            }

            private (object Value, bool IsVersion) Operand()
            {
                var token = Peek ?? throw new FormatException("Condition ends early.");
                _position++;
                if (token.StartsWith("\""))
                {
                    return (token.Trim('"'), false);
                }
                if (Regex.IsMatch(token, @"^[vV]\d"))
                {
                    return (token.Substring(1), true);
                }
                if (long.TryParse(token, NumberStyles.Integer, CultureInfo.InvariantCulture, out var number))
                {
                    return (number, false);
                }
                if (!_engine._variables.TryGetValue(token, out var variable))
                {
                    return (null, false);
                }
                return variable.Kind switch
                {
                    Kind.Numeric => (variable.Number, false),
                    Kind.Version => (variable.Text, true),
                    _ => (_engine.GetVariableString(token), false),
                };
            }
        }
    }
}
