namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface to find an element 
    /// </summary>
    public interface ILocation : IEntity, ICloneable
    {
        /// <summary>
        /// Path used to locate the element.
        /// </summary>
        public string PathName { get; set; }
    }
}
