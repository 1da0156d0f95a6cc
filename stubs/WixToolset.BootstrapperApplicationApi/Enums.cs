// Stand-in for WixToolset.BootstrapperApplicationApi (the WiX Burn engine's API for a managed
// bootstrapper application): the enums the wizard names, with Burn's members and values.
namespace WixToolset.BootstrapperApplicationApi
{
    public enum LaunchAction { Unknown, Help, Layout, Uninstall, Cache, Install, Modify, Repair, UpdateReplace, UpdateReplaceEmbedded }

    public enum Display { Unknown, Embedded, None, Passive, Full }

    public enum ResumeType { None, Invalid, Interrupted, Reboot, Suspend, Arp }

    public enum RelationType { None, Detect, Upgrade, Addon, Patch, Dependent, Update }

    public enum RequestState { None, ForceAbsent, Absent, Cache, Present, ForcePresent, Repair }

    public enum FeatureState { Unknown, Absent, Advertised, Local, Source }

    public enum PackageState { Unknown, Obsolete, Absent, Present, Superseded }

    public enum CacheOperation { None, Copy, Download, Extract }

    public enum ApplyRestart { None, RestartRequired, RestartInitiated }

    /// <summary>Numerically equal to the Win32 message box results (IDOK = 1, IDCANCEL = 2, ...).</summary>
    public enum Result { Error = -1, None = 0, Ok = 1, Cancel = 2, Abort = 3, Retry = 4, Ignore = 5, Yes = 6, No = 7, Close = 8, Help = 9, TryAgain = 10, Continue = 11 }

    public enum ErrorType { Elevate, WindowsInstaller, ExePackage, HttpServerAuthentication, HttpProxyAuthentication, Apply }

    public enum LogLevel { None, Standard, Verbose, Debug, Error }

    public enum UpdateHashType { None, Sha512 }

    public enum VariableCommandLineType { CaseSensitive, UpperCase, CaseInsensitive }

    public enum BOOTSTRAPPER_SHUTDOWN_ACTION { None, Restart, ReloadBootstrapper, SkipCleanup }
}
