/*
 * Returns the app links as an array with a success flag and a trace event. Unlike the combined
 * response, it has no navigation links or process descriptions.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadAppLinksResponse
    {
        public LoadAppLinksResponse() { }

        public LoadAppLinksResponse(bool loadAppLinksResult, AppLinkEntity[] applinks, IDrataliaTraceEvent eventEntity)
        {
            LoadAppLinksResult = loadAppLinksResult;
            Applinks = applinks;
            EventEntity = eventEntity;
        }

        public bool LoadAppLinksResult { get; set; }

        public AppLinkEntity[] Applinks { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
