/*
 * Exposes six built-in WiX variables as read-only typed wrappers of string, numeric or version
 * kind.
 */
namespace Wix.Common.UI
{
    public interface IWixBuiltInVariablesRepository
    {
        WixStringVariable ProgramFiles64Folder { get; }

        WixNumericVariable SystemLanguageId { get; }

        WixStringVariable WixBundleLog { get; }

        WixStringVariable WixBundleName { get; }

        WixNumericVariable WixBundleInstalled { get; }

        WixVersionVariable WixBundleVersion { get; }
    }
}
