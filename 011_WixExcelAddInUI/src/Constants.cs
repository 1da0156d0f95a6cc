/*
 * Shared string constants: two brand names, two built-in bundle variable names and two application
 * type values.
 */
namespace Wix.ExcelAddIn.UI;

public class Constants
{
    public const string DRATALIA_BRAND = "Dratalia";
    public const string ALVARIA_BRAND = "ALVARIA";
    public const string WIX_BUNDLE_NAME = "WixBundleName";
    public const string WIX_BUNDLE_VERSION = "WixBundleVersion";
    public const string APPLICATIONTYPE_MULTITENANT = "MultiTenant";
    public const string APPLICATIONTYPE_SINGLETENANT = "SingleTenant";
}
