/*
 * Returns two arrays side by side, filter entities and command-center entities, together with a
 * success flag and a trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetPredefinedFiltersResponse
    /// </summary>
    public class GetPredefinedFiltersResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetPredefinedFiltersResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getPredefinedFiltersResult"></param>
        /// <param name="filterEntities"></param>
        /// <param name="ccEntities"></param>
        /// <param name="eventEntity"></param>
        public GetPredefinedFiltersResponse(bool getPredefinedFiltersResult, FiltersEntity[] filterEntities, CommandCenterEntity[] ccEntities, IDrataliaTraceEvent eventEntity)
        {
            // Stores both arrays as given; nothing here requires them to be the same length or
            // matched by index.
            GetPredefinedFiltersResult = getPredefinedFiltersResult;
            FilterEntities = filterEntities;
            CcEntities = ccEntities;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// A default instance has this false and every other member null, so check each array
        /// before use.
        /// </summary>
        public bool GetPredefinedFiltersResult { get; set; }
        public FiltersEntity[] FilterEntities { get; set; }
        public CommandCenterEntity[] CcEntities { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
