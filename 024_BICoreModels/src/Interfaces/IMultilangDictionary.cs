namespace BICoreModels.Interfaces
{
    using System;
    using System.Collections.Concurrent;

    /// <summary>
    /// Interface that defines a multilang dictionary object
    /// </summary>
    public interface IMultilangDictionary : IEntity, ICloneable
    {
        /// <summary>
        /// Outer key and inner key pick one translated text; both levels are concurrent so readers
        /// and writers can share the dictionary.
        /// </summary>
        public ConcurrentDictionary<string, ConcurrentDictionary<string, string>> Dictionary { get; set; }

        /// <summary>
        /// When true, callers reload the dictionary before use.
        /// </summary>
        public bool IsExpired { get; }
    }
}
