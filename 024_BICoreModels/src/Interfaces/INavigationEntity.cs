namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface that define a navigation configuration element that belong to a specific configuration
    /// </summary>
    public interface INavigationEntity : IEntity, ICloneable
    {
        /// <summary>
        /// Assembly and class names used to resolve the navigation target at run time.
        /// </summary>
        public string AssemblyNavName { get; set; }

        public string ClassNavName { get; set; }

        public string Key { get; set; }

        public string Title { get; set; }

        public string Url { get; set; }
    }
}
