using System;

namespace BICoreModels.Interfaces
{
    /// <summary>
    /// One detail of an authorization level; ParentID is -1 for a main table.
    /// </summary>
    public interface IAuthorizationDetail
    {
        /// <summary>
        /// Authorization Detail Id 
        /// </summary>
        int Id { get; set; }
        /// <summary>
        /// Authorization Detail Key (It will be used to identify the detail)
        /// </summary>
        string Key { get; set; }
        /// <summary>
        /// Authorization Detail Order 
        /// </summary>
        int Order { get; set; }
        /// <summary>
        /// Authorization Detail Parent Id (-1 IF IT IS A MAIN TABLE) 
        /// </summary>
        int ParentID { get; set; }
        /// <summary>
        /// Authorization Detail Value (It will be used to identified the details or the level).
        /// </summary>
        string Value { get; set; }
        /// <summary>
        /// Authorization Detail Description (It will be used to identified the details or the level.
        /// </summary>
        string Description { get; set; }
        /// <summary>
        /// Authorization Detail Type (If the detail belongs to a column or a calculated column).
        /// </summary>
        DetailType DetailType { get; set; }
        /// <summary>
        /// Authorization Detail Level (If the detail belongs to a main grid level or a details).
        /// </summary>
        DetailLevel DetailLevel { get; set; }
    }
}
