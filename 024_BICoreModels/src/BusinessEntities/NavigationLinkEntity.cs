/*
 * Describes one navigation link: its id, parent, order, comment and field lists, the process it
 * belongs to and the one it links to, the target view with its type and subtype, and how the link
 * behaves.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class NavigationLinkEntity : EntityBase, INavigationLink
    {
        public string NavLinkComment { get; set; }

        public string NavLinkFields { get; set; }

        public string NavLinkMandatoryFields { get; set; }

        public string NavLinkId { get; set; }

        public long NavLinkOrder { get; set; }

        public string NavLinkParent { get; set; }

        public string NavLinkProcessId { get; set; }

        public string NavLinkProcessIdLinked { get; set; }

        public string NavLinkProcessName { get; set; }

        public string NavLinkType { get; set; }

        public string NavLinkView { get; set; }

        /// <summary>
        /// View type and subtype are enums, while NavLinkView and NavLinkViewName stay free
        /// strings.
        /// </summary>
        public CommandCenterTypeView NavLinkViewType { get; set; }
        public CommandCenterTypeViewSubType NavLinkViewSubType { get; set; }

        public string NavLinkViewName { get; set; }

        public NavigationLinkBehaviour NavLinkBehaviour { get; set; }
    }
}
