/*
 * Represents a view entity that carries only its ViewId and is created from an existing id through
 * MakeExisting.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class View : Entity<ViewId>
    {

        protected View() : base() { }

        public static View MakeExisting(ViewId id)
        {
            return new View(id);
        }

        protected View(ViewId id) : base(id) { }

    }
}
