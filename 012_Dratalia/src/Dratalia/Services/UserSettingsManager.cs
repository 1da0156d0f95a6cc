/*
 * Stores one string value per setting type for each Windows user in a single XML file under the
 * documents directory. The document is loaded or created in the constructor. StoreSetting replaces
 * or appends the matching entry and saves the whole file, while GetSetting reads only from the
 * in-memory copy. Entries are matched on the current account name and the type attribute, so users
 * sharing the file see only their own values.
 */
using BICoreModels;
using Dratalia.Interfaces;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Principal;
using System.Xml.Linq;

namespace Dratalia.Services
{
    public class UserSettingsManager : IUserSettingsManager
    {
        /// <summary>
        /// The lock is static, so all instances in the process share it while writing the file.
        /// </summary>
        private static readonly object _fileWriteLock = new object();
        private readonly XDocument _doc;
        private readonly ILocalDirectoriesManager _dir;

        public UserSettingsManager(IServiceManager serviceManager)
        {
            _dir = serviceManager.GetService<ILocalDirectoriesManager>();
            string path = GetPath();

            //Check if UserSettings.xml file doesn't exist, then create new one
            if (File.Exists(path))
            {
                _doc = XDocument.Load(path);
            }
            else
            {
                var rootElement = new XElement("usersettings");
                _doc = new XDocument(new XDeclaration("1.0", "UTF-8", "?"), rootElement);
            }
        }

        public string GetSetting(UserSettingTypes userSettingType)
        {
            // The entry's Value joins its text content, which is the text of its pivotKeyEntity
            // child, and the result is null when no entry exists.
            return GetElement(userSettingType)?.Value;
        }

        public void StoreSetting(UserSettingTypes userSettingType, string userSetting)
        {
            // A null value is ignored and nothing is saved.
            if (userSetting != null)
            {
                var element = CreateElement(userSettingType, userSetting);
                var el = GetElement(userSettingType);
                if (el != null)
                {
                    el.ReplaceWith(element);
                }
                else
                {
                    _doc.Root.Add(element);
                }

                SaveSettings();
            }
        }

        /// <summary>
        /// Gets full path for DrataliaUserSettings.xml file.
        /// Full path will be like this: [documents directory]\Settings\DrataliaUserSettings.xml
        /// </summary>
        /// <returns>String object containing full path to file.</returns>
        private string GetPath()
        {
            return Path.Combine(_dir.MyDocumentsDirectory(), "Settings\\DrataliaUserSettings.xml");
        }

        private XElement CreateElement(UserSettingTypes userSettingType, object userSetting)
        {
            // For example, storing "abc" for a type gives a usersetting element with username and
            // type attributes and a pivotKeyEntity child holding abc.
            return new XElement("usersetting",
            new XAttribute("username", GetUsername()),
            new XAttribute("type", userSettingType),
            new XElement("pivotKeyEntity", userSetting));
        }

        private XElement GetElement(UserSettingTypes userSettingType)
        {
            // The type attribute is parsed back to the enum ignoring case, so it matches the enum
            // name written by CreateElement.
            List<XElement> matches = _doc.Elements("usersettings").Elements("usersetting").Where((usersetting) => (usersetting.Attribute("username").Value == GetUsername() && (UserSettingTypes)Enum.Parse(typeof(UserSettingTypes), usersetting.Attribute("type").Value, true) == userSettingType)).ToList();

            try
            {
                // Only entries with a child element count, and the first match is returned.
                if (matches.Elements().Any())
                    return matches[0];
            }
            catch
            {
            }

            return null;
        }

        private void SaveSettings()
        {
            lock (_fileWriteLock)
            {
                string path = GetPath();

                if (string.IsNullOrEmpty(path))
                {
                    return;
                }

                DirectoryInfo dir = Directory.GetParent(path);

                if (!dir.Exists)
                    dir.Create();

                _doc.Save(path);
            }
        }

        private static string GetUsername()
        {
            return WindowsIdentity.GetCurrent().Name;
        }
    }
}
