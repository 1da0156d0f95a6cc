/*
 * Package holds a package's id, display names, architectures and planning flags.
 * PackageConfiguration lists one removable add-in package for x86 and x64, planned by this code
 * rather than by Burn's request state.
 */
using System.Collections.Generic;

namespace Wix.ExcelAddIn.UI;

public class Package
{
    public string PackageId { get; set; }
    public string DisplayName { get; set; }
    public string DisplayNameSecond { get; set; }
    public Architecture Architectures { get; set; }
    /// <summary>
    /// This defaults to true; when false, PackageInstallationStrategy maps an uninstall to
    /// RequestState.None instead of Absent.
    /// </summary>
    public bool IsRemovable { get; set; } = true;
    public bool UseBurnRequestState { get; set; }
}

public static class PackageConfiguration
{
    public const string ApplicationInstaller = "ExcelAddIn";

    public static IList<Package> PackageList { get; } =
    [
        new Package
        {
            PackageId = ApplicationInstaller,
            DisplayName = "Excel Add-in",
            Architectures = Architecture.X86 | Architecture.X64,
            IsRemovable = true,
            UseBurnRequestState = false
        }
    ];
}
