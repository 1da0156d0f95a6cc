/*
 * Keeps a list of central point settings as an XML document under the user's documents directory.
 * The document is loaded once in the constructor and then edited in memory. Add and Remove change
 * the document and write it to disk at once, while Update changes only the in-memory copy until
 * SaveSettings is called. Entries are found by their Path element, compared without regard to
 * case, so a path identifies one entry. LoadSettings turns each stored entry back into a settings
 * entity.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace Dratalia.Services
{
    public class CentralPointSettingsManager : Interfaces.ICentralPointSettingsManager
    {
        private Interfaces.IServiceManager _serviceManager;
        private XDocument _doc;
        private Interfaces.ILocalDirectoriesManager _dir;

        public Interfaces.IServiceManager ServiceManager
        {
            get
            {
                return _serviceManager;
            }

            set
            {
                _serviceManager = value;
            }
        }

        public CentralPointSettingsManager(Interfaces.IServiceManager serviceManager)
        {
            ServiceManager = serviceManager;
            // The directory service must be fetched before Load runs, because GetPath depends on
            // it.
            _dir = serviceManager.GetService<Interfaces.ILocalDirectoriesManager>();
            Load();
        }

        public virtual List<ICentralPointSettings> LoadSettings()
        {
            // The query is lazy and never null, so ToList runs it and always gives a list, which
            // is empty when the root holds no entries.
            IEnumerable<ICentralPointSettings> settings = from cps in _doc.Elements("CentralPointSettingsList").Elements("CentralPointSettings") select CreateSettings(cps);
            List<ICentralPointSettings> result = null;

            if (settings != null)
                result = settings.ToList();

            return result;
        }

        public virtual void SaveSettings()
        {
            string path = GetPath();

            if (!string.IsNullOrEmpty(path))
            {
                // Creates the Settings folder on first save, since the document may have been
                // built only in memory.
                DirectoryInfo dir = Directory.GetParent(path);

                if (!dir.Exists)
                    dir.Create();

                _doc.Save(path);
            }
        }

        public void Add(ICentralPointSettings cps, string key = "")
        {
            // if the setting path is already in the list, the setting will be replaced
            if (!string.IsNullOrEmpty(cps.Path))
            {
                // An entry whose Path matches an existing one, ignoring case, replaces it in
                // place, and the key parameter is stored in the Key element. An empty or null Path
                // adds nothing and does not save.
                XElement settingElement = CreateElement(key, cps);
                XElement el = GetElement(cps.Path);

                if (el != null)
                    el.ReplaceWith(settingElement);
                else
                    _doc.Root.Add(settingElement);

                SaveSettings();
            }
        }

        public void Remove(string key)
        {
            // The argument is compared against each entry's Path element, not its Key element.
            XElement el = GetElement(key);

            if (el != null)
            {
                el.Remove();
                SaveSettings();
            }
        }

        public void Update(ICentralPointSettings setting, string key = "")
        {
            // Nothing is written to disk here, and a path with no matching entry leaves the
            // document unchanged.
            XElement el = GetElement(setting.Path);

            if (el != null)
            {
                XElement settingElement = CreateElement(key, setting);
                el.ReplaceWith(settingElement);
            }
        }

        private void Load()
        {
            string path = GetPath();

            // Check if CentralPointSettings.xml file doesn't exist, then create new one.
            if (File.Exists(path))
            {
                _doc = XDocument.Load(path);
            }
            else
            {
                // Without a file, an empty root is created, and nothing is written until a save.
                XElement rootElement = new XElement("CentralPointSettingsList");
                _doc = new XDocument(new XDeclaration("1.0", "UTF-8", "?"), rootElement);
            }
        }

        private System.Xml.Linq.XElement GetElement(string path)
        {
            var elements = from cps in _doc.Elements("CentralPointSettingsList").Elements("CentralPointSettings") where cps.Element("Path").Value.Equals(path, StringComparison.OrdinalIgnoreCase) select cps;

            XElement result = null;

            // Returns the first match, and a match only counts when it has child elements.
            if (elements != null && elements.Elements().Count() > 0)
                result = elements.ToList()[0];

            return result;
        }

        private XElement CreateElement(string key, ICentralPointSettings setting)
        {
            // Expects a CentralPointSettingsEntity, since the as cast gives null for any other
            // implementation. Null strings are written as empty text, so every part of the element
            // is always present.
            CentralPointSettingsEntity s = setting as CentralPointSettingsEntity;

            return new XElement("CentralPointSettings",
                                 new XAttribute("Username", s.Username != null ? s.Username : string.Empty),
                                 new XAttribute("IsDefault", s.IsDefault),
                                 new XElement("Description", s.Description != null ? s.Description : string.Empty),
                                 new XElement("Path", s.Path != null ? s.Path : string.Empty),
                                 new XElement("Key", key != null ? key : string.Empty),
                                new XElement("WebURL", s.WebURL != null ? s.WebURL : string.Empty)
                                );
        }

        private ICentralPointSettings CreateSettings(XElement cps)
        {
            CentralPointSettingsEntity entity = new CentralPointSettingsEntity();
            // The Key element is read back into the ID property.
            entity.ID = cps.Element("Key").Value;
            entity.Username = cps.Attribute("Username").Value;
            entity.IsDefault = bool.Parse(cps.Attribute("IsDefault").Value);
            entity.Description = cps.Element("Description").Value;
            entity.Path = cps.Element("Path").Value;

            // For an entry without a WebURL element, Element returns null and reading Value
            // throws, so that case becomes an empty URL. A missing Key, Username, IsDefault,
            // Description or Path part is not caught.
            try
            {
                entity.WebURL = cps.Element("WebURL").Value;
            }
            catch (NullReferenceException)
            {
                entity.WebURL = string.Empty;
            }

            return entity;
        }

        private string GetPath()
        {
            // For example, with a documents directory of C:\Docs the file is
            // C:\Docs\Settings\CentralPointSettings.xml.
            return Path.Combine(_dir.MyDocumentsDirectory(), "Settings\\CentralPointSettings.xml");
        }
    }
}
