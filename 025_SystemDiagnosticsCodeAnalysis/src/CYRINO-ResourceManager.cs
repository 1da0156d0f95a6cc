/*
 * Declares a constructor-only marker attribute and a static lookup over resources embedded under
 * one fixed base name in the assembly that holds this code. Every GetString overload reads through
 * the single shared ResourceManager. Overloads without a culture argument use
 * DefaultResourceCulture, and the five-extra-strings overload appends each non-empty extra after
 * one space.
 */
namespace System.Diagnostics.CodeAnalysis
{
    [AttributeUsage(AttributeTargets.Constructor, AllowMultiple = false, Inherited = false)]
    // We define this attribute since most downlevel targets don't include it.
    // .NET 7 has it included: https://learn.microsoft.com/dotnet/api/system.diagnostics.codeanalysis.setsrequiredmembersattribute
    public sealed class SetsRequiredMembersAttribute : Attribute
    {
        public SetsRequiredMembersAttribute()
        {
        }
    }
}
#nullable disable warnings

namespace Dratalia.SharedResources
{
    /// <summary>
    /// Looks up resources embedded in this library's own assembly under the base name
    /// "Dratalia.ResourcesManager.CyrinoRes", whichever assembly calls it.
    /// </summary>
    public static class SharedResourceManager {
        private static System.Resources.ResourceManager _resourceManager = new System.Resources.ResourceManager("Dratalia.ResourcesManager.CyrinoRes", System.Reflection.Assembly.GetExecutingAssembly());

        /// <summary>
        /// Stays null until DefaultResourceCulture is first read, which fills it in.
        /// </summary>
        private static System.Globalization.CultureInfo? _defaultResourceCulture;

        public static System.Globalization.CultureInfo? DefaultResourceCulture
        {
            get {
                // Runs both on first read and after null was assigned, so the getter always hands
                // back a culture.
                if (_defaultResourceCulture == null) {
                    _defaultResourceCulture = new System.Globalization.CultureInfo("EN");
                }

                return _defaultResourceCulture;
            }
            set {
                _defaultResourceCulture = value;
            }
        }

        public static string GetString(string key)
        {
            if (DefaultResourceCulture != null)
            {
                // ResourceManager.GetString returns null rather than throwing when the key exists
                // in neither this culture nor its fallbacks.
                return _resourceManager.GetString(key, DefaultResourceCulture);
            }
            else
            {
                throw new Exception($"SharedResourceManager does not have a DefaultResourceCulture set. Please use an overload of GetString that takes a culture or set the DefaultResourceCulture attribute.");
            }
        }
        public static string GetString(string key, string concat1="", string concat2="", string concat3="", string concat4="", string concat5="")
        {

            if (DefaultResourceCulture != null)
            {
                // Example: with resource "Hi", GetString("k", "a", "", "b") gives "Hi a b"; the
                // empty concat2 adds nothing, so no double space appears.
                return _resourceManager.GetString(key, DefaultResourceCulture)
                + (String.IsNullOrEmpty(concat1)? string.Empty: " " + concat1)
                + (String.IsNullOrEmpty(concat2)? string.Empty: " " + concat2)
                + (String.IsNullOrEmpty(concat3)? string.Empty: " " + concat3)
                + (String.IsNullOrEmpty(concat4)? string.Empty: " " + concat4)
                + (String.IsNullOrEmpty(concat5)? string.Empty: " " + concat5)
                ;
            }
            else
            {
                throw new Exception($"SharedResourceManager does not have a DefaultResourceCulture set. Please use an overload of GetString that takes a culture or set the DefaultResourceCulture attribute.");
            }
        }

        public static string GetString(string key, System.Globalization.CultureInfo ci)
        {
            return _resourceManager.GetString(key, ci);
        }
        /// <summary>
        /// new CultureInfo throws CultureNotFoundException for an unrecognised name. A call with
        /// exactly one extra string binds here, not to the concat overload, because C# prefers the
        /// candidate needing no defaulted parameters.
        /// </summary>
        public static string GetString(string key, string cultureName)
        {
            return _resourceManager.GetString(key, new System.Globalization.CultureInfo(cultureName));
        }
    }
}
