/*
 * Returns one page-setup entity and a filter held as a plain string, with a success flag and a
 * trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetPageSetupsAndFilterResponse
    /// </summary>
    public class GetPageSetupsAndFilterResponse
    {
        /// <summary>
        /// Leaves the flag false and PageSetup, Filter and EventEntity null.
        /// </summary>
        public GetPageSetupsAndFilterResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getPageSetupsAndFilterResult"></param>
        /// <param name="pageSetup"></param>
        /// <param name="filter"></param>
        /// <param name="eventEntity"></param>
        public GetPageSetupsAndFilterResponse(bool getPageSetupsAndFilterResult, PageSetupEntity pageSetup, string filter, IDrataliaTraceEvent eventEntity)
        {
            // Stores the page setup by reference and the filter string as given, with no check
            // tying either to the flag.
            GetPageSetupsAndFilterResult = getPageSetupsAndFilterResult;
            PageSetup = pageSetup;
            Filter = filter;
            EventEntity = eventEntity;
        }

        public bool GetPageSetupsAndFilterResult { get; set; }

        public PageSetupEntity PageSetup { get; set; }

        public string Filter { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
