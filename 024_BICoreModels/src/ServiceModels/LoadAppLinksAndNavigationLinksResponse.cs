/*
 * Returns app links and navigation links as arrays, process descriptions keyed by string, a
 * success flag and a trace event. The constructor assigns all five values without copying or
 * checking them, so either array may be null or empty.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.BusinessEntities;
    using BICoreModels.Interfaces;
    using System.Collections.Generic;

    public class LoadAppLinksAndNavigationLinksResponse
    {
        public LoadAppLinksAndNavigationLinksResponse() { }

        public LoadAppLinksAndNavigationLinksResponse(bool loadAppLinksAndNavigationLinksResult, AppLinkEntity[] applinks, NavigationLinkEntity[] navEntities, Dictionary<string, string> processDescriptions, IDrataliaTraceEvent eventEntity)
        {
            LoadAppLinksAndNavigationLinksResult = loadAppLinksAndNavigationLinksResult;
            Applinks = applinks;
            NavEntities = navEntities;
            ProcessDescriptions = processDescriptions;
            EventEntity = eventEntity;
        }

        public bool LoadAppLinksAndNavigationLinksResult { get; set; }

        public AppLinkEntity[] Applinks { get; set; }

        public NavigationLinkEntity[] NavEntities { get; set; }
        /// <summary>
        /// Nothing here ensures that every process named by a navigation link has an entry, so
        /// lookups should allow missing keys.
        /// </summary>
        public Dictionary<string, string> ProcessDescriptions { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
