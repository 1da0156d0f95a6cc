/*
 * Describes an authorization level by ID, key and description; its details are string pairs in a
 * dictionary that starts empty rather than null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class AuthorizationLevelEntity : BICoreModels.Interfaces.IAuthorizationLevel
    {
        public string Description { get; set; }

        public int ID { get; set; }

        public string Key { get; set; }

        public Dictionary<string, string> AuthorizationDetails { get; set; } = new Dictionary<string, string>();
    }
}
