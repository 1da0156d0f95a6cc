/*
 * Returns the OLAP log views that make up one log group's rows, with a success flag and a trace
 * event; its layout matches the log-groups response.
 */
using BICoreModels.Interfaces;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Serializable like its request, so the private fields are what runtime serialization reads
    /// and writes.
    /// </summary>
    [System.SerializableAttribute()]
    public class GetOlapLogsGroupRowsResponse
    {
        private bool _getOlapLogsGroupRowsResultField;

        private OlapLogView[] _olapLogViewField;

        private IDrataliaTraceEvent _eventEntityField;

        public GetOlapLogsGroupRowsResponse()
        {

        }

        /// <summary>
        /// Passes values through the property setters; the array is shared with the caller, and a
        /// default instance has it null.
        /// </summary>
        public GetOlapLogsGroupRowsResponse(bool getOlapLogsGroupRowsResult,
            OlapLogView[] olapLogViewList, 
            IDrataliaTraceEvent eventEntity)
        {
            GetOlapLogsGroupRowsResult = getOlapLogsGroupRowsResult;
            OlapLogViewList = olapLogViewList;
            EventEntity = eventEntity;
        }


        public bool GetOlapLogsGroupRowsResult
        {
            get
            {
                return this._getOlapLogsGroupRowsResultField;
            }
            set
            {
                this._getOlapLogsGroupRowsResultField = value;
            }
        }

        /// <summary>
        /// Backed by _olapLogViewField, whose name differs from the property's.
        /// </summary>
        public OlapLogView[] OlapLogViewList
        {
            get
            {
                return this._olapLogViewField;
            }
            set
            {
                this._olapLogViewField = value;
            }
        }

        public IDrataliaTraceEvent EventEntity
        {
            get
            {
                return this._eventEntityField;
            }
            set
            {
                this._eventEntityField = value;
            }
        }
    }
}
