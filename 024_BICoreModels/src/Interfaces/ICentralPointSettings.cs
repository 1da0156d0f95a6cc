using System;

namespace BICoreModels.Interfaces
{
    /// <summary>
    /// Settings common to all environment contracts.
    /// </summary>
    public interface ICentralPointSettings : IEntity, ICloneable
    {
        #region Attributes
        /// <summary>
        /// InterView Points Path
        /// </summary>
        string Path { get; set; }

        /// <summary>
        /// Central Point Default Flag
        /// </summary>
        bool IsDefault { get; set; }

        /// <summary>
        /// WebServer URL
        /// </summary>
        string WebURL { get; set; }
        #endregion Attributes

        #region Methods
        /// <summary>
        /// Returns the settings as a string.
        /// </summary>
        string GetSettings();
        #endregion Methods
    }
}
