/*
 * Why a password token is issued: creating a user or resetting a password.
 */
namespace BICoreModels
{
    public enum PasswordTokenPurpose
    {
        CreateUser,
        ResetPassword
    }
}
