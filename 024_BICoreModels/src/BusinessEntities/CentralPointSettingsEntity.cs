/*
 * Stores a central point's connection settings and converts them to and from a '%'-separated
 * string. Init fills the fields from array positions given by CentralPointConstants, GetSettings
 * joins eight fields with '%', and Clone copies them into a new instance.
 */
using System;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class CentralPointSettingsEntity : EntityBase, ICentralPointSettings
    {
        public CentralPointSettingsEntity() { }
        /// <summary>
        /// Path, description, name and the default flag are required: an array too short for them
        /// throws IndexOutOfRangeException, and a null array throws on Length. Boolean.Parse
        /// accepts "True" or "false" in any case and throws FormatException for text such as "yes".
        /// Username and password are read only when the array reaches their positions.
        /// </summary>
        public void Init(string[] settings)
        {
            var settingsCount = settings.Length;
            Path = settings[CentralPointConstants.PATH_INDEX];
            Description = settings[CentralPointConstants.DESCRIPTION_INDEX];
            Name = settings[CentralPointConstants.NAME_INDEX];
            IsDefault = Boolean.Parse(settings[CentralPointConstants.ISDEFAULT_INDEX]);
            if ( settingsCount > CentralPointConstants.USERNAME_INDEX)
            {
                Username = settings[CentralPointConstants.USERNAME_INDEX];
            }
            if (settingsCount > CentralPointConstants.PSWRD_INDEX)
            {
                Password = settings[CentralPointConstants.PSWRD_INDEX];
            }
        }

        public UserSettingTypes SettingType { get; set; }
        public string Path { get; set; }
        public bool IsDefault { get; set; }

        public string GetSettings()
        {
            // Writes the fields in the order shown. IsDefault is written as True or False, which
            // Boolean.Parse reads back, and a null field becomes an empty segment. A value
            // containing '%' would split into extra segments and shift every later field.
            return string.Format("{0}%{1}%{2}%{3}%{4}%{5}%{6}%{7}", Path, Description, Name, IsDefault, Username, Password,ID,WebURL);
        }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Name { get; set; }

        public string WebURL { get; set; }

        #region Base

        /// <summary>
        /// Path, Description and ID are copied into the clone.
        /// </summary>
        public override object Clone()
        {
            // Strings are shared, which is harmless because they are immutable; SettingType keeps
            // its default in the copy.
            CentralPointSettingsEntity o = new CentralPointSettingsEntity() { IsDefault = this.IsDefault, Name = this.Name, Username = this.Username,Password= this.Password, WebURL= this.WebURL, Path = this.Path, Description = this.Description, ID = this.ID };
            return o;
        }
		#endregion

	}
}
