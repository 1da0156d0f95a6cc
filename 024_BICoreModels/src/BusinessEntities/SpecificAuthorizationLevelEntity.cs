/*
 * Ties a process ID and a specific ID to a description and a string dictionary of authorization
 * details that starts empty.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class SpecificAuthorizationLevelEntity : BICoreModels.Interfaces.ISpecificAuthorizationLevel
    {
        public string Description { get; set; }
        public string ProcessID { get; set; }
        public int SpecificID { get; set; }
        public Dictionary<string, string> AuthorizationDetails { get; set; } = new Dictionary<string, string>();
    }
}
