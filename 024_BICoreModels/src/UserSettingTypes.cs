/*
 * Per-user setting keys: language, environment, data source type, remembered sign-in values and a
 * token.
 */
namespace BICoreModels
{
    public enum UserSettingTypes
    {
        Language,
        Environment,
        DataSourceTypeExtended,
        KeepMeSignUser,
        KeepMeSignDomain,
        KeepMeSignPassword,
        KeepMeCpPath,
        Token
    }
}
