/*
 * Holds one selected filter value, Value and an optional Value2, for a filtering tile on a
 * dashboard.
 */
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class DashboardFilteringValue :IAggregateRoot
    {
        private string dashboardID = string.Empty;
        private string filteringTileID = string.Empty;
        private string _value = string.Empty;
        private string value2 = string.Empty;

        public DashboardFilteringValue()
        {
        }

        /// <summary>
        /// ParentRecordId(0) and (1) order the two parts of the parent key: DashboardID first, then
        /// FilteringTileID. All four strings start empty, not null.
        /// </summary>
        [ParentRecordId(0)]
        public string DashboardID
        {
            get { return dashboardID; }
            set { dashboardID = value; }
        }
        [ParentRecordId(1)]
        public string FilteringTileID
        {
            get { return filteringTileID; }
            set { filteringTileID = value; }
        }

        /// <summary>
        /// There is no Equals override, so sets of these values compare by reference.
        /// </summary>
        public string Value
        {
            get { return _value; }
            set { _value = value; }
        }
        public string Value2
        {
            get { return value2; }
            set { value2 = value; }
        }

    }
}
