// Stand-in for WixToolset.BootstrapperApplicationApi (the WiX Burn engine's API for a managed
// bootstrapper application): the command Burn starts the application with, its command-line parser
// and the bundle data (BootstrapperApplicationData.xml) that names the overridable variables.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;

namespace WixToolset.BootstrapperApplicationApi
{
    /// <summary>
    /// Has only Action, Display, Resume and CommandLine; the API's interface also offers members
    /// such as Relation, Passthrough and LayoutDirectory.
    /// </summary>
    public interface IBootstrapperCommand
    {
        LaunchAction Action { get; }
        Display Display { get; }
        ResumeType Resume { get; }
        /// <summary>The arguments Burn did not take for itself, e.g. <c>InstallFolder="D:\Apps\"</c>.</summary>
        string CommandLine { get; }
        IMbaCommand ParseCommandLine();
    }

    public interface IMbaCommand
    {
        string[] UnknownCommandLineArgs { get; }
        KeyValuePair<string, string>[] Variables { get; }
        void SetOverridableVariables(IOverridableVariables overridableVariables, IEngine engine);
    }

    public class BootstrapperCommand : IBootstrapperCommand
    {
        public BootstrapperCommand(LaunchAction action, Display display, ResumeType resume, string commandLine)
        {
            Action = action;
            Display = display;
            Resume = resume;
            CommandLine = commandLine ?? string.Empty;
        }

        public LaunchAction Action { get; }
        public Display Display { get; }
        public ResumeType Resume { get; }
        public string CommandLine { get; }

        /// <summary>Takes Burn's own switches out of the arguments; the rest is the application's command line.</summary>
        public static BootstrapperCommand FromArguments(IEnumerable<string> args)
        {
            var action = LaunchAction.Install;
            var display = Display.Full;
            var rest = new List<string>();
            foreach (var arg in args)
            {
                // Burn also claims switches such as -log and -norestart for itself; here they fall
                // to the default branch and stay in the application's command line, together with
                // the value after -log or -layout.
                switch (arg.TrimStart('-', '/').ToLowerInvariant())
                {
                    case "q": case "quiet": case "s": case "silent": display = Display.None; break;
                    case "passive": display = Display.Passive; break;
                    case "uninstall": action = LaunchAction.Uninstall; break;
                    case "modify": action = LaunchAction.Modify; break;
                    case "repair": action = LaunchAction.Repair; break;
                    case "layout": action = LaunchAction.Layout; break;
                    default: rest.Add(arg.Contains(' ') ? $"\"{arg}\"" : arg); break;
                }
            }
            return new BootstrapperCommand(action, display, ResumeType.None, string.Join(" ", rest));
        }

        public IMbaCommand ParseCommandLine()
        {
            var unknown = new List<string>();
            var variables = new List<KeyValuePair<string, string>>();
            foreach (var arg in SplitCommandLine(CommandLine))
            {
                int equals = arg.IndexOf('=');
                if (equals > 0 && arg[0] != '-' && arg[0] != '/')
                {
                    variables.Add(new KeyValuePair<string, string>(arg.Substring(0, equals), arg.Substring(equals + 1)));
                }
                else
                {
                    unknown.Add(arg);
                }
            }
            return new MbaCommand(unknown.ToArray(), variables.ToArray());
        }

        /// <summary>Splits at white space outside double quotes; the quotes themselves are dropped.</summary>
        private static IEnumerable<string> SplitCommandLine(string commandLine)
        {
            var current = new StringBuilder();
            bool quoted = false, any = false;
            // Backslashes have no special meaning here, unlike the CommandLineToArgvW rules the
            // API's parser follows, so \" never gives a literal quote and InstallFolder="D:\Apps\"
            // yields InstallFolder=D:\Apps\ with the closing quote still ending the value.
            foreach (char c in commandLine)
            {
                if (c == '"') { quoted = !quoted; any = true; }
                else if (char.IsWhiteSpace(c) && !quoted)
                {
                    if (any) { yield return current.ToString(); current.Clear(); any = false; }
                }
                else { current.Append(c); any = true; }
            }
            if (any) { yield return current.ToString(); }
        }
    }

    public class MbaCommand : IMbaCommand
    {
        public MbaCommand(string[] unknownCommandLineArgs, KeyValuePair<string, string>[] variables)
        {
            UnknownCommandLineArgs = unknownCommandLineArgs;
            Variables = variables;
        }

        public string[] UnknownCommandLineArgs { get; }
        public KeyValuePair<string, string>[] Variables { get; }

        /// <summary>
        /// Sets each Name=Value pair whose name the bundle declares overridable (under the bundle's
        /// spelling); any other name is logged as an error and left alone.
        /// </summary>
        public void SetOverridableVariables(IOverridableVariables overridableVariables, IEngine engine)
        {
            foreach (var variable in Variables)
            {
                string key = overridableVariables.CommandLineType == VariableCommandLineType.UpperCase
                    ? variable.Key.ToUpperInvariant()
                    : variable.Key;
                if (overridableVariables.Variables.TryGetValue(key, out var info))
                {
                    engine.SetVariableString(info.Name, variable.Value, false);
                }
                else
                {
                    engine.Log(LogLevel.Error, $"Ignoring attempt to set non-overridable variable: '{variable.Key}'.");
                }
            }
        }
    }

    public interface IOverridableVariableInfo
    {
        string Name { get; }
    }

    public interface IOverridableVariables
    {
        VariableCommandLineType CommandLineType { get; }
        IDictionary<string, IOverridableVariableInfo> Variables { get; }
    }

    public interface IBundleInfo
    {
        string Name { get; }
        IOverridableVariables OverridableVariables { get; }
    }

    public interface IBootstrapperApplicationData
    {
        IBundleInfo Bundle { get; }
    }

    public class BootstrapperApplicationData : IBootstrapperApplicationData
    {
        public const string DefaultFileName = "BootstrapperApplicationData.xml";

        /// <summary>Reads BootstrapperApplicationData.xml beside the application; without one the bundle declares nothing.</summary>
        public BootstrapperApplicationData()
            : this(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, DefaultFileName))
        {
        }

        public BootstrapperApplicationData(string baDataFile)
        {
            // A missing file gives a bundle with no name and no overridable variables, whereas the
            // API's class fails when it cannot open the file.
            Bundle = File.Exists(baDataFile) ? BundleInfo.Parse(XDocument.Load(baDataFile)) : BundleInfo.Parse(new XDocument(new XElement("BootstrapperApplicationData")));
        }

        public IBundleInfo Bundle { get; }

        private sealed class BundleInfo : IBundleInfo, IOverridableVariables
        {
            public string Name { get; private set; }
            public IOverridableVariables OverridableVariables => this;
            public VariableCommandLineType CommandLineType { get; private set; }
            public IDictionary<string, IOverridableVariableInfo> Variables { get; private set; }

            internal static BundleInfo Parse(XDocument document)
            {
                IEnumerable<XElement> Named(string localName) => document.Root.Elements().Where(e => e.Name.LocalName == localName);

                var typeText = Named("WixStdbaCommandLine").Select(e => (string)e.Attribute("VariableType")).FirstOrDefault();
                var type = string.Equals(typeText, "upperCase", StringComparison.OrdinalIgnoreCase) ? VariableCommandLineType.UpperCase
                    : string.Equals(typeText, "caseInsensitive", StringComparison.OrdinalIgnoreCase) ? VariableCommandLineType.CaseInsensitive
                    : VariableCommandLineType.CaseSensitive;
                var variables = new Dictionary<string, IOverridableVariableInfo>(
                    type == VariableCommandLineType.CaseInsensitive ? StringComparer.OrdinalIgnoreCase : StringComparer.Ordinal);
                foreach (var name in Named("WixStdbaOverridableVariable").Select(e => (string)e.Attribute("Name")))
                {
                    variables[type == VariableCommandLineType.UpperCase ? name.ToUpperInvariant() : name] = new VariableInfo(name);
                }

                return new BundleInfo
                {
                    Name = Named("WixBundleProperties").Select(e => (string)e.Attribute("DisplayName")).FirstOrDefault(),
                    CommandLineType = type,
                    Variables = variables,
                };
            }
        }

        private sealed class VariableInfo(string name) : IOverridableVariableInfo
        {
            public string Name { get; } = name;
        }
    }
}
