/*
 * Declares a central point shortcut, adding a short description, a physical location and an
 * InitSettings step to the shared settings contract.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface ICentralPointShortcut : IEntity, ICloneable, ICentralPointSettings
    {
        string ShortDescription { get; set; }

        /// <summary>
        /// Physical Location
        /// </summary>
        ILocation Location { get; set; }

        void InitSettings();
    }
}
