/*
 * Describes a reduced central point for the Excel add-in: the inherited shortcut data plus
 * external URLs and a user name. The copying constructor takes these from a full
 * CentralPointEntity and throws ArgumentNullException for null.
 */
using System;
using System.Collections.Generic;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class CentralPointEntityForExcelAddIn : CentralPointShortcutEntity, ICentralPointForExcelAddIn
    {
        public CentralPointEntityForExcelAddIn()
        {

        }
        /// <summary>
        /// ExternalUrls, the settings object and Location are shared with cp rather than copied, so
        /// the WebURL written here lands in the settings object both instances hold.
        /// </summary>
        public CentralPointEntityForExcelAddIn(CentralPointEntity cp)
        {
            if (cp == null)
            {
                throw new ArgumentNullException(nameof(cp));
            }
            ExternalUrls = cp.ExternalUrls;
            UserName = cp.UserName;
            ShortDescription = cp.ShortDescription;
            CentralPointSettings = cp.CentralPointSettings;
            WebURL = cp.WebURL;
            Description = cp.Description;
            Path = cp.Path;
            Location = cp.Location;
            ID = cp.ID;
            IsDefault = cp.IsDefault;
        }
        public IDictionary<string, string> ExternalUrls { get; set; }
        public string UserName { get; set; }
    }
}
