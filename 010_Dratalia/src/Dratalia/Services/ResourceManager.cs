using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Resources;
using BICoreModels;
using Dratalia.Interfaces;

namespace Dratalia.Services
{
    public class ResourceManager : IResourceManager
    {     
        private readonly Dictionary<string, ResourceSet> _resourceSets = new Dictionary<string, ResourceSet>();
        private string _selectedLanguageAbbrev = string.Empty;

        public ResourceManager()
            : this(string.Empty)
        { }

        public ResourceManager(string selectedLanguage)
        {
            // Sets must be loaded first, because choosing the language checks that a set exists
            // for it.
            CreateResourceSets();
            SetSelectedLanguage(selectedLanguage);
        }

        /// <summary>
        /// Method used to retrieve a value out of a resource file for the selected language
        /// </summary>
        /// <param name="key">String representing a key that is sought in the resources file</param>
        /// <param name="lang"></param>
        /// <param name="prefix">String value that will be added before the value of the 'key' retrieved</param>
        /// <param name="suffix">String value that will be added after the value of the 'key' retrieved</param>
        /// <param name="useHotKey">Boolean value that wil determine if the string retrieved should be formatted to show the character/s that should be located and underlined</param>
        /// <param name="additionalParams">If the key is formatted to have positional parameters, those should be provided as the additionalParams</param>
        /// <returns>String formatted based on the above parameters that can be displayed on the website/screen</returns>
        public string GetString(string key, string lang = "", string prefix = "", string suffix = "",
            bool useHotKey = false, params string[] additionalParams)
        {
            // An explicit language is used as given; if it has no loaded set, the key comes back
            // instead of text.
            if (string.IsNullOrEmpty(lang))
                lang = _selectedLanguageAbbrev;

            return BuildString(key, lang, prefix, suffix, useHotKey, additionalParams);
        }

        /// <summary>
        /// Primary method used to record a preferred language
        /// </summary>
        /// <param name="selectedLanguage"></param>
        private void SetSelectedLanguage(string selectedLanguage)
        {
            ResourceSet resourceSetResult = null;
            // TryGetValue throws on a null key, so null skips the lookup and falls through to the
            // default language.
            if (selectedLanguage != null)
                _resourceSets.TryGetValue(selectedLanguage, out resourceSetResult);

            if (!string.IsNullOrEmpty(selectedLanguage) &&
                resourceSetResult != null)
            {
                _selectedLanguageAbbrev = selectedLanguage;
                return;
            }
            // Empty, unknown or unloaded languages all end up on the default, whether or not a set
            // was loaded for it.
            _selectedLanguageAbbrev = BIConstants.DefaultLanguage;
        }     

        /// <summary>
        /// Method that is specifically used to pull in and load all the resource library for possible languages
        /// </summary>        
        private void CreateResourceSets()
        {
            var languageAbbrevList = BIConstants.LanguageAbbrevList.Split(',');
            // Files are looked for in a "bin" folder under the application base directory, not in
            // the base directory itself.
            var baseDirectory = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "bin");

            foreach (var langAbbrev in languageAbbrevList)
            {
                // The lookup uses the selected language, which is still empty while the
                // constructor runs, so each listed abbreviation with an existing file is normally
                // loaded once.
                if (!_resourceSets.TryGetValue(_selectedLanguageAbbrev, out ResourceSet resourceSetResult))
                {
                    var resourceFileName = Path.Combine(baseDirectory, "cyrino." + langAbbrev + ".resources");
                    if (File.Exists(resourceFileName))
                    {
                        // Add throws on a duplicate key, so an abbreviation listed twice with an
                        // existing file stops construction.
                        _resourceSets.Add(langAbbrev, new ResourceSet(resourceFileName));
                    }
                }
            }
        }

        /// <summary>
        /// Method used by GetString to build a string based on input paramters
        /// </summary>
        /// <param name="key">String representing a key that is sought in the resources file</param>
        /// <param name="prefix">String value that will be added before the key value retrieved</param>
        /// <param name="suffix">String value that will be added after the key value retrieved</param>
        /// <param name="useHotKey">Boolean value that wil determine if the string retrieved should be formatted to show the character/s that should be located and underlined</param>
        /// <param name="additionalParams">If the key is formatted to have positional parameters, those should be provided as the additionalParams</param>
        /// <returns>String formatted based on the above parameters that can be displayed on the website</returns>
        private string BuildString(string key, string lang, string prefix, string suffix, bool useHotKey, params string[] additionalParams)
        {
            var hotKey = string.Empty;
            
            var value = GetStringFromResourceSet(lang, key);

            // A key with no text comes back as the key itself, so this branch is skipped only for
            // an empty or null key.
            if (!string.IsNullOrEmpty(value))
            {
                var startPos = value.IndexOf("@[");
                var endPos = value.IndexOf("]");

                // Only a marker at the very start counts. "@[S]Save" gives hotKey "S" and value
                // "Save"; the length endPos - 2 is right only because startPos is 0.
                if (startPos == 0 && endPos > 0)
                {
                    hotKey = value.Substring(startPos + 2, endPos - 2);
                    value = value.Substring(endPos + 1);
                }

                // Placeholders are filled only when values are passed, so braces in text without
                // values stay as they are.
                if (additionalParams != null && additionalParams.Any())
                {
                    try
                    {
                        value = string.Format(value, additionalParams);
                    }
                    catch (Exception)
                    {
                        // A format error, such as too few values for the placeholders, yields an
                        // empty text that still gets prefix and suffix.
                        value = string.Empty;
                    }
                }

                if (useHotKey && !string.IsNullOrEmpty(hotKey))
                {
                    // The first case-insensitive match gets "&" in front, so "Save" with hotKey
                    // "s" becomes "&Save"; no match leaves the text unchanged.
                    var position = value.IndexOf(hotKey, StringComparison.OrdinalIgnoreCase);
                    if (position != -1)
                    {
                        if (position == 0)
                            value = "&" + value;
                        else
                            value = value.Substring(0, position) +
                                    "&" + value.Substring(position);
                    }
                }
            }

            return prefix + value + suffix;
        }

        /// <summary>
        /// Method used to retrieve String value from the resource set loaded for a language.
        /// </summary>
        /// <param name="key">Name of the string resource value that is to be retrieved</param>
        /// <param name="lang">String representing the user's preferred language or the default language</param>
        /// <returns>If successful, the string value of the resource retrieved is returned.  If unsuccessful, the resource name key provided is returned.</returns>
        private string GetStringFromResourceSet(string lang, string key)
        {
            var returnValue = string.Empty;

            if (_resourceSets.ContainsKey(lang))
            {
                var resourceSet = _resourceSets[lang];

                if (resourceSet != null)
                    returnValue = resourceSet.GetString(key, true);

                // A missing or empty entry returns the key, so callers always get text to show.
                if (string.IsNullOrEmpty(returnValue))
                    return key;
                return returnValue;
            }
            return key; // fallback, if language doesn't exist we return the key
        }
    }
}
