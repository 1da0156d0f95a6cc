/*
 * Ties a process authorization to a group by fixing its key type to GroupProcessAuthorizationId;
 * all data and rules come from the ProcessAuthorization base. MakeNew creates one from an id
 * alone. MakeExisting rebuilds one from a stored role, levels, restriction value and flags.
 */
using BICoreModels;

namespace ORMModels.DomainModels
{
    public class GroupProcessAuthorization : ProcessAuthorization<GroupProcessAuthorizationId>
    {
        #region Construction

        protected GroupProcessAuthorization() { }

        /// <summary>
        /// Passes only the id, so every other field keeps whatever the base id-only constructor
        /// sets.
        /// </summary>
        public static GroupProcessAuthorization MakeNew(GroupProcessAuthorizationId id)
        {
            return new GroupProcessAuthorization(id);
        }

        protected GroupProcessAuthorization(GroupProcessAuthorizationId id) : base(id) { }

        public static GroupProcessAuthorization MakeExisting(GroupProcessAuthorizationId id,
            ProcessRoleId processRoleId,
            int displayLevel,
            int editLevel,
            string restrictionValue,
            bool isAuthorized,
            bool isRestricted)
        {
            return new GroupProcessAuthorization(id,
                processRoleId,
                displayLevel,
                editLevel,
                restrictionValue,
                isAuthorized,
                isRestricted);
        }

        /// <summary>
        /// Hands every value unchanged to the base constructor; this class adds no checks of its
        /// own.
        /// </summary>
        protected GroupProcessAuthorization(GroupProcessAuthorizationId id,
            ProcessRoleId processRoleId,
            int displayLevel,
            int editLevel,
            string restrictionValue,
            bool isAuthorized,
            bool isRestricted)
            : base(id, processRoleId, displayLevel, editLevel, restrictionValue, isAuthorized, isRestricted)
        {
        }
        #endregion
    }
}
