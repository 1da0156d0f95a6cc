/*
 * Returns an array of OLAP log views for a cube's log groups with a success flag and a trace
 * event, each held in a private field behind a property.
 */
using System;
using BICoreModels.Interfaces;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The serializable marker makes runtime serialization work on the fields, so the field names,
    /// not the property names, form the serialized shape.
    /// </summary>
    [System.SerializableAttribute()]
    public class GetOlapCubeLogsGroupsResponse
    {
        private bool _getOlapCubeLogsGroupsResultField;

        private OlapLogView[] _olapLogViewField;

        private IDrataliaTraceEvent _eventEntityField;

        public GetOlapCubeLogsGroupsResponse()
        {

        }

        /// <summary>
        /// Sets values through the properties, which write straight to the fields; the array is
        /// stored by reference, not copied.
        /// </summary>
        public GetOlapCubeLogsGroupsResponse(bool getOlapCubeLogsGroupsResult,
            OlapLogView[] olapLogViewList, 
            IDrataliaTraceEvent eventEntity)
        {
            GetOlapCubeLogsGroupsResult = getOlapCubeLogsGroupsResult;
            OlapLogViewList = olapLogViewList;
            EventEntity = eventEntity;
        }


        public bool GetOlapCubeLogsGroupsResult
        {
            get
            {
                return this._getOlapCubeLogsGroupsResultField;
            }
            set
            {
                this._getOlapCubeLogsGroupsResultField = value;
            }
        }

        /// <summary>
        /// OlapLogViewList reads and writes _olapLogViewField; the property and field names differ,
        /// so search by the field name when tracing state.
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
