/*
 * Lists reasons a login can fail, with None first, so it is the default value.
 */
namespace BICoreModels
{
    public enum LoginErrorType
    {
        None,
        UserDeactivated,
        IncorrectPassword,
        LicenseError,
        NoEnvironmentsAuthorized,
        LockedOut,
        UnexpectedError,
        UserExpired,
        IsDistributionUser,
        LicenseAgreementNotSigned
    }
}
