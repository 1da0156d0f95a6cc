/*
 * Holds only an identity: an entity keyed by GlobalParameterId, with no other data.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class GlobalParameter : Entity<GlobalParameterId>
    {
        protected GlobalParameter() { }

        public GlobalParameter(GlobalParameterId id) : base(id) { }
    }
}
