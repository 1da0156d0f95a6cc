using System.Collections.Generic;

namespace BICoreModels.Interfaces
{
    /// <summary>
    /// One authorization level; AuthorizationDetails maps detail keys to values.
    /// </summary>
    public interface IAuthorizationLevel
    {
        /// <summary>
        /// Authorization Level Id. (1- I GROUP, 2- II GROUP, 3 .. ).
        /// </summary>
        int ID { get; set; }
        /// <summary>
        /// Authorization Level Key (SAMEGROUP TO THE TOP HEADER, PAIR HEADER).
        /// </summary>
        string Key { get; set; }
        /// <summary>
        /// Authorization Level Name (Same description that the key).
        /// </summary>
        string Description { get; set; }
        /// <summary>
        /// Authorization Level available details
        /// </summary>
        Dictionary<string, string> AuthorizationDetails { get; set; }
    }
}
