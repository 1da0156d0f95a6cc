/*
 * A navigation link: its own ID, parent and order, a comment, the source and linked process IDs,
 * process name, view and view name, field lists, type and behaviour.
 */
namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface that defines a navigation link entity
    /// </summary>
    public interface INavigationLink : IEntity, ICloneable
    {
        public string NavLinkComment { get; set; }

        /// <summary>
        /// NavLinkFields and NavLinkMandatoryFields are plain strings, so any list format inside
        /// them is up to callers.
        /// </summary>
        public string NavLinkFields { get; set; }

        public string NavLinkMandatoryFields { get; set; }

        public string NavLinkId { get; set; }

        /// <summary>
        /// Order is a long here, unlike the int orders on other contracts.
        /// </summary>
        public long NavLinkOrder { get; set; }

        public string NavLinkParent { get; set; }

        public string NavLinkProcessId { get; set; }

        public string NavLinkProcessIdLinked { get; set; }

        public string NavLinkProcessName { get; set; }

        public string NavLinkType { get; set; }

        public string NavLinkView { get; set; }

        public string NavLinkViewName { get; set; }

        public NavigationLinkBehaviour NavLinkBehaviour { get; set; }
    }
}
