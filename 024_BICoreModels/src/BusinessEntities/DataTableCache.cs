/*
 * Wraps a DataTable together with the time it was stored, and reports it as expired once 20
 * minutes have passed since the last assignment.
 */
using System;
using System.Data;

namespace BICoreModels.BusinessEntities
{
    public class DataTableCache
    {
        private DateTime _cacheTime;

        public DataTableCache(DataTable dt)
        {
            DataTable = dt;
        }

        private DataTable _dataTable;
        public DataTable DataTable
        {
            get { return _dataTable; }
            set
            {
                _dataTable = value;
                // Every assignment, including the one made by the constructor, restarts the
                // 20-minute window.
                _cacheTime = DateTime.Now;
            }
        }

        public bool IsExpired
        {
            get
            {
                TimeSpan ts = DateTime.Now - _cacheTime;
                // Uses local clock time; for example, a table stored 19.9 minutes ago is not
                // expired, while one stored 20 minutes ago is.
                if (ts.TotalMinutes >= 20)
                    return true;
                else
                    return false;
            }
        }

    }
}
