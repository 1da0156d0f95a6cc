/*
 * Specializes the ProcessAuthorization base for one user's rights on one process, keyed by
 * UserProcessAuthorizationId. MakeNew builds it from an id alone. MakeExisting passes the role,
 * the display and edit levels, the restriction value and both flags straight to the base
 * constructor. The constructors are protected, so outside code creates instances only through
 * these factories.
 */
namespace ORMModels.DomainModels
{
    public class UserProcessAuthorization : ProcessAuthorization<UserProcessAuthorizationId>
    {
        
        protected UserProcessAuthorization() : base()
        {
        }

        public static UserProcessAuthorization MakeNew(UserProcessAuthorizationId id)
        {
            return new UserProcessAuthorization(id);
        }

        protected UserProcessAuthorization(UserProcessAuthorizationId id) : base(id)
        {
        }

        public static UserProcessAuthorization MakeExisting(UserProcessAuthorizationId id, ProcessRoleId processRoleId, int displayLevel, int editLevel, string restrictionValue, bool isAuthorized, bool isRestricted)
        {
            return new UserProcessAuthorization(id, processRoleId, displayLevel, editLevel, restrictionValue, isAuthorized, isRestricted);
        }

        protected UserProcessAuthorization(UserProcessAuthorizationId id, ProcessRoleId processRoleId, int displayLevel, int editLevel, string restrictionValue, bool isAuthorized, bool isRestricted) : base(id, processRoleId, displayLevel, editLevel, restrictionValue, isAuthorized, isRestricted)
        {
        }
    }
}
