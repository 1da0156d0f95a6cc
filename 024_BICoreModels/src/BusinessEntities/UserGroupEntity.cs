/*
 * A user or group entry in an action's audience. It can be built empty, from a user or from a
 * group, and keeps a fresh entry id separate from the user or group id it refers to.
 */
using System;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class UserGroupEntity
    {
        /// <summary>
        /// Starts with empty strings, not nulls, and the User type, so string fields can be read
        /// without null checks.
        /// </summary>
        public UserGroupEntity()
        {
            Id = string.Empty;
            UserGroupId = string.Empty;
            InternalName = string.Empty;
            Description = string.Empty;
            Domain = string.Empty;
            Type = UserGroupType.User;
            TypeDescription = string.Empty;
        }

        /// <summary>
        /// Id is a new "N"-form GUID, so each call creates a distinct entry even for the same user.
        /// UserGroupId keeps the user's ID, and TypeDescription is the enum name "User".
        /// </summary>
        public UserGroupEntity(UserEntity uEntity)
        {
            Id = Guid.NewGuid().ToString("N");
            UserGroupId = uEntity.ID;
            InternalName = uEntity.UserName;
            Description = uEntity.Description;
            Domain = uEntity.Domain;
            Type = UserGroupType.User;
            TypeDescription = Type.ToString();
        }

        /// <summary>
        /// Same pattern for a group: a fresh Id, the group's ID in UserGroupId, an empty Domain,
        /// and TypeDescription "Group".
        /// </summary>
        public UserGroupEntity(GroupEntity gEntity)
        {
            Id = Guid.NewGuid().ToString("N");
            UserGroupId = gEntity.ID;
            InternalName = gEntity.GroupName;
            Description = gEntity.Description;
            Domain = string.Empty;
            Type = UserGroupType.Group;
            TypeDescription = Type.ToString();
        }

        public string Id { get; set; }
        public string UserGroupId { get; set; }
        public string InternalName { get; set; }
        public string Description { get; set; }
        public string Domain { get; set; }
        public UserGroupType Type { get; set; }
        public string TypeDescription { get; set; }
    }
}
