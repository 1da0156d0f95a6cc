/*
 * Launch conditions checked in order by DetectCompleteEventHandler. The single entry passes when
 * the bundle is already installed or Windows is 64-bit version 10 or later.
 */
using System.Collections.Generic;

using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

public static class LaunchCondition
{
    public static IList<Condition> Conditions { get; } =
    [
        new Condition
        {
            ConditionValue = "Installed OR VersionNT64 >= v10",
            ConditionMessage = Localisation.BootstrapperManager_UnsupportedOSMessage,
            ConditionTitle = Localisation.BootstrapperManager_UnsupportedOSTitle
        }
    ];
}
