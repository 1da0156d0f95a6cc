/*
 * Flag set of license emails; FailedAndExpiring (3) equals LicenseExpiring (1) combined with
 * FailedValidation (2).
 */
using System;

namespace BICoreModels
{
    [Flags]
    public enum LicenseEmailNotification
    {
        None = 0,
        LicenseExpiring = 1,
        FailedValidation = 2,
        FailedAndExpiring = 3
    }
}
