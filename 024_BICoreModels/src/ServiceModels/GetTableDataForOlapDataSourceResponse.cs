/*
 * Reply returning column metadata as SQLInfoColumnEntity[], data as a jagged string array, a
 * success flag and a trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetTableDataForOlapDataSourceResponse
    {
        public GetTableDataForOlapDataSourceResponse()
        {
        }

        public GetTableDataForOlapDataSourceResponse(bool getTableDataForOlapDataSourceResult, SQLInfoColumnEntity[] metadata, string[][] data, IDrataliaTraceEvent eventEntity)
        {
            GetTableDataForOlapDataSourceResult = getTableDataForOlapDataSourceResult;
            Metadata = metadata;
            Data = data;
            EventEntity = eventEntity;
        }

        public System.Boolean GetTableDataForOlapDataSourceResult
        {
            get;
            set;
        }

        public SQLInfoColumnEntity[] Metadata
        {
            get;
            set;
        }

        /// <summary>
        /// Data is a jagged array: each inner array can have its own length, and nothing here
        /// checks any of those lengths against the length of Metadata.
        /// </summary>
        public System.String[][] Data
        {
            get;
            set;
        }

        public IDrataliaTraceEvent EventEntity
        {
            get;
            set;
        }
    }
}
