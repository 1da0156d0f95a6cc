/*
 * Shared enums: architecture flag bits, the detected Excel bitness (None means not found) and the
 * wizard page types.
 */
using System;

namespace Wix.ExcelAddIn.UI
{
    [Flags]
    public enum Architecture
    {
        X86 = 1,
        X64 = 2,
    }

    public enum ExcelBitness
    {
        None,
        X64,
        X86
    }

    public enum PageType
    {
        None,
        WelcomePage,
        LicensePage,
        SettingsPage,
        ProgressPage,
        FinishPage,
        FinishErrorPage,
    }
}
