/*
 * Declares reading and storing a string setting keyed by a UserSettingTypes value.
 */
using BICoreModels;

namespace Dratalia.Interfaces
{
    public interface IUserSettingsManager
    {
        string GetSetting(UserSettingTypes userSettingType);

        void StoreSetting(UserSettingTypes userSettingType, string userSetting);
    }
}
