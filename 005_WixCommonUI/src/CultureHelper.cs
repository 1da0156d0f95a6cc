/*
 * Finds which cultures have a resource set for a given resource type, and picks the nearest
 * available culture for a request by walking up its parent chain, falling back to English.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Globalization;
using System.Linq;
using System.Resources;

namespace Wix.Common.UI
{
    [Export(typeof(ICultureHelper))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class CultureHelper : ICultureHelper
    {
        public IEnumerable<CultureInfo> GetCultures(Type resource)
        {
            ResourceManager rm = new(resource);

            IEnumerable<CultureInfo> allCultures = CultureInfo.GetCultures(CultureTypes.AllCultures);

            var allSet = allCultures.Where(culture =>
            {
                // Excludes the invariant culture, so it is never reported as available.
                if (culture.ThreeLetterISOLanguageName == "ivl")
                {
                    return false;
                }

                try
                {
                    // tryParents is false, so a culture counts only when its own resources load;
                    // any exception marks the culture as unavailable.
                    if (rm?.GetResourceSet(culture, true, false) != null)
                    {
                        return true;
                    }
                }
                catch
                {
                }

                return false;
            });

            rm.ReleaseAllResources();

            return allSet;
        }

        public CultureInfo GetAvailableCultureOrDefault(CultureInfo cultureInfo, Type resource)
        {
            if (cultureInfo == null)
            {
                throw new ArgumentNullException(nameof(cultureInfo));
            }

            // Example: de-AT is tried, then de, then the invariant parent with an empty name ends
            // the loop and en is returned; each step rescans all cultures.
            while (!string.IsNullOrEmpty(cultureInfo.Name))
            {
                if (GetCultures(resource).Contains(cultureInfo))
                {
                    return cultureInfo;
                }
                cultureInfo = cultureInfo.Parent;
            }
            return CultureInfo.GetCultureInfo("en");
        }
    }
}
