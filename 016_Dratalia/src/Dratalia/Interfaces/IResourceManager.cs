/*
 * Declares one keyed string lookup with optional language, prefix, suffix, hot-key flag and extra
 * parameters.
 */
namespace Dratalia.Interfaces
{
    public interface IResourceManager
    {
        string GetString(string key, string lang = "", string prefix = "", string suffix = "",
            bool useHotKey = false, params string[] additionalParams);
    }
}
