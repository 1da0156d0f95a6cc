/*
 * Holds five separate filter slots: lock, general, mandatory, dashboard and reporting tree. Each
 * starts as null, so readers must check before use.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.BusinessEntities
{
    public class FiltersEntity
    {
        public FilterEntity FilterLock { get; set; } = null;
        public FilterEntity Filter { get; set; } = null;
        public FilterEntity MandatoryFilter { get; set; } = null;
        public FilterEntity DashboardFilter { get; set; } = null;
        public FilterEntity ReportingTreeFilter { get; set; } = null;
    }
}
