/*
 * Holds a login profile: user name and password, key-pair fields and OAuth2 client fields. Clone
 * copies every property declared here into a new instance.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class ProfileEntity : EntityBase, IProfile
    {
        public string UserName { get; set; }
        public string Password { get; set; }

        #region Base

        /// <summary>
        /// A value set to null on the source stays null in the clone, because these assignments run
        /// after the new object's empty-string defaults are applied.
        /// </summary>
        public override object Clone()
        {
            ProfileEntity o = new ProfileEntity()
            {
                Password = this.Password,
                UserName = this.UserName,
                CompanyId = this.CompanyId,
                KeyUser = this.KeyUser,
                PrivateKey = this.PrivateKey,
                PrivateKeyName = this.PrivateKeyName,
                PassPhrase = this.PassPhrase,
                ClientId = this.ClientId,
                ClientSecret = this.ClientSecret,
            CallbackURL = this.CallbackURL,
            Scope = this.Scope,
            SettingsLocation = this.SettingsLocation
            };

            return o;
        }


        #endregion
        #region Key pair

        /// <summary>
        /// A profile that never sets the key-pair or OAuth2 fields reads them as empty strings
        /// rather than null.
        /// </summary>
        public string CompanyId { get; set; } = string.Empty;
        public string KeyUser { get; set; } = string.Empty;
        public string PrivateKey { get; set; } = string.Empty;
        public string PrivateKeyName { get; set; } = string.Empty;
        public string PassPhrase { get; set; } = string.Empty;
        #endregion

        #region OAuth2
        public string ClientId { get; set; } = string.Empty;
        public string ClientSecret { get; set; } = string.Empty;
        public string CallbackURL { get; set; } = string.Empty;
        public string Scope { get; set; } = string.Empty;
        public string SettingsLocation { get; set; } = string.Empty;
        #endregion
    }
}
