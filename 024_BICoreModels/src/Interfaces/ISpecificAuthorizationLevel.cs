/*
 * Ties a numeric specific id and a process id to a description and a string-to-string map of
 * authorization details.
 */
using System.Collections.Generic;

namespace BICoreModels.Interfaces
{
    public interface ISpecificAuthorizationLevel
    {
        int SpecificID { get; set; }

        string ProcessID { get; set; }

        string Description { get; set; }

        Dictionary<string, string> AuthorizationDetails { get; set; }
    }
}
