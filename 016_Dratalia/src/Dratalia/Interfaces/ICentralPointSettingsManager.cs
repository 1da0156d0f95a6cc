/*
 * Declares add, remove, update, load and save operations over central point settings. Add and
 * update take an optional string key that defaults to empty.
 */
using System.Collections.Generic;
using BICoreModels.Interfaces;

namespace Dratalia.Interfaces
{
    public interface ICentralPointSettingsManager
    {
        void Add(ICentralPointSettings setting, string key = "");
        void Remove(string key);
        void Update(ICentralPointSettings setting, string key = "");
        List<ICentralPointSettings> LoadSettings();
        void SaveSettings();
    }
}
