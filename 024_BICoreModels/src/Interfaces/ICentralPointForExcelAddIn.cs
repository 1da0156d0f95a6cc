using System;
using System.Collections.Generic;

namespace BICoreModels.Interfaces
{
    /// <summary>
    /// Reduced environment contract for the spreadsheet add-in: URLs and user name.
    /// </summary>
    public interface ICentralPointForExcelAddIn : ICentralPointShortcut, ICloneable, ICentralPointSettings
    {
        /// <summary>
        /// URLs PATH ITEM
        /// </summary>
        IDictionary<string, string> ExternalUrls { get; set; }
        /// <summary>
        /// Stores the User name to eanble support for multiple users
        /// </summary>
        string UserName { get; set; }        
    }
}
