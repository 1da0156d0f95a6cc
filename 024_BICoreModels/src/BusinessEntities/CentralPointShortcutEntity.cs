/*
 * Holds a central point shortcut: location, descriptions, a default flag and a settings object
 * kept in a private field. Path reads and writes Location.PathName, while WebURL reads and writes
 * the settings object. Assigning CentralPointSettings stores the new object and then calls
 * InitSettings. That call formats this shortcut's own fields with GetSettings, splits them on the
 * percent separator and feeds the parts to the settings object's Init.
 */
using System;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class CentralPointShortcutEntity : EntityBase, ICentralPointShortcut
    {
        /// <summary>
        /// Set to a fresh settings entity in the constructor, so WebURL works before any settings
        /// are assigned.
        /// </summary>
        private ICentralPointSettings _cps;

        public CentralPointShortcutEntity()
        {
            _cps = new CentralPointSettingsEntity();
        }
        public ILocation Location { get; set; }
        public string ShortDescription { get; set; }

        /// <summary>
        /// Does nothing when Location is null, because GetSettings then returns an empty string.
        /// The cast requires a CentralPointSettingsEntity; any other ICentralPointSettings
        /// implementation throws InvalidCastException.
        /// </summary>
        public void InitSettings()
        {
            if (!string.IsNullOrEmpty(GetSettings()))
            {
                ((CentralPointSettingsEntity)_cps).Init(GetSettings().Split(BIConstants.PERCENT_SEPARATOR));
            }
        }

        /// <summary>
        /// Reads as an empty string when there is no Location, and a write while Location is null
        /// is ignored.
        /// </summary>
        public string Path
        {
            get
            {
                string result = string.Empty;
                if (Location != null)
                {
                    result = Location.PathName;
                }
                return result;
            }
            set
            {
                if (Location != null)
                {
                    Location.PathName = value;
                }
            }
        }

        /// <summary>
        /// A null WebURL in the settings object reads as an empty string.
        /// </summary>
        public string WebURL
        {
            get
            {
                if (_cps.WebURL != null)
                {
                    return _cps.WebURL;
                }
                return string.Empty;
            }
            set
            {
                _cps.WebURL = value;
            }
        }

        public bool IsDefault { get; set; }

        /// <summary>
        /// Joins five fields with '%' when Location is set, and returns an empty string otherwise.
        /// WebURL goes through its property here, so a null value is written as empty.
        /// </summary>
        public string GetSettings()
        {
            string result = string.Empty;
            if (Location != null)
            {
                result = string.Format("{0}%{1}%{2}%{3}%{4}", Location.PathName, Description, ShortDescription, IsDefault, WebURL);
            }
            return result;
        }

        public ICentralPointSettings CentralPointSettings
        {
            get
            {
                return _cps;
            }
            // The new object is stored first, so InitSettings loads this shortcut's current values
            // into it and overwrites what it held.
            set
            {
                _cps = value;
                InitSettings();
            }
        }

        #region Base

        /// <summary>
        /// The initializer assigns CentralPointSettings before Location. At that point InitSettings
        /// sees no Location and leaves the cloned settings unchanged; the path then arrives with
        /// the cloned Location.
        /// </summary>
        public override object Clone()
        {
            CentralPointShortcutEntity o = new CentralPointShortcutEntity()
            {
                IsDefault = this.IsDefault,
                ShortDescription = this.ShortDescription,
                CentralPointSettings = _cps.Clone() as ICentralPointSettings,
                Location = this.Location.Clone() as ILocation
            };

            return o;
        }

        #endregion
    }
}
