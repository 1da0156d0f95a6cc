namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface that define a oauth 2 configuration object 
    /// </summary>
    public interface IOAuth2Profile : IEntity, ICloneable
    {
        public string ClientId { get; set; }

        /// <summary>
        /// ClientSecret and ClientId are sent together to the authorization server for tokens.
        /// </summary>
        public string ClientSecret { get; set; }

        public string CallbackURL { get; set; }

        public string Scope { get; set; }

        public string SettingsLocation { get; set; }
    }
}
