namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface to handle language codes of the system
    /// </summary>
    public interface ILanguageCode : IEntity, ICloneable
    {

        /// <summary>
        /// Code of the language this one derives from, used for fallback.
        /// </summary>
        public string BaseOn { get; set; }

        public string DescriptionNative { get; set; }

        public string ExternalCode { get; set; }        
    }
}
