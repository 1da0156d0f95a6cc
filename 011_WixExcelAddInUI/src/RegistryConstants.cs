/*
 * Registry paths and value names. They cover the add-in's own local-machine key and its stored
 * settings, plus the Office 16.0 Excel InstallRoot key in 64-bit and WOW6432Node forms with its
 * Path value.
 */
namespace Wix.ExcelAddIn.UI;

public class RegistryConstants
{
    public const string EXCELADDIN_SUBKEY = @"SOFTWARE\Dratalia Software Inc.\Excel Add-in";
    /// <summary>
    /// Both detect handlers read this value to restore the installer's UI culture for an existing
    /// installation.
    /// </summary>
    public const string EXCELADDIN_LANGUAGE_KEY = "InstallerLanguage";
    public const string EXCELADDIN_EXCELLOCATION_KEY = "ExcelLocation";
    public const string EXCELADDIN_APPLICATIONBITNESS_KEY = "ApplicationBitness";
    public const string EXCELADDIN_INSTALLFOLDER_KEY = "InstallFolder";
    public const string EXCELADDIN_WEBSERVERURL_KEY = "WebServerUrl";
    public const string EXCELADDIN_APPLICATIONTYPE_KEY = "ApplicationType";

    public const string OFFICE64_EXCEL_INSTALLROOT_SUBKEY = @"SOFTWARE\Microsoft\Office\16.0\Excel\InstallRoot";
    public const string OFFICE32_EXCEL_INSTALLROOT_SUBKEY = @"SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Excel\InstallRoot";
    public const string EXCEL_PATH_KEY = "Path";
}
