/*
 * Links a tile, identified by DashboardID and TileID, to another tile id, FiltrableTileID.
 */
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class DashboardFiltrableTile  : IAggregateRoot 
    {
        /// <summary>
        /// The empty-string defaults matter because DashboardFiltrableTileComparer trims TileID and
        /// FiltrableTileID; if either is set to null, that comparer throws NullReferenceException.
        /// </summary>
        private string _dashboardID = string.Empty;
        private string _tileID = string.Empty;
        private string _filtrableTileID = string.Empty;

        public DashboardFiltrableTile()
        {
        }

        public DashboardFiltrableTile(string dashboardID, string tileID, string filtrableTileID)
        {
            DashboardID = dashboardID;
            TileID = tileID;
            FiltrableTileID = filtrableTileID;
        }

        /// <summary>
        /// DashboardID and TileID make up the parent key, in that order.
        /// </summary>
        [ParentRecordId(0)]
        public string DashboardID
        {
            get { return _dashboardID; }
            set { _dashboardID = value; }
        }
        [ParentRecordId(1)]
        public string TileID
        {
            get { return _tileID; }
            set { _tileID = value; }
        }

        public string FiltrableTileID
        {
            get { return _filtrableTileID; }
            set { _filtrableTileID = value; }
        }
    }
}
