/*
 * Returns row data as string arrays with column metadata; unlike most responses here, it has no
 * success flag or trace event.
 */
using BICoreModels.BusinessEntities;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class LoadAggregateOrPivotTotalDataResponse
    {
        public LoadAggregateOrPivotTotalDataResponse() { }

        public LoadAggregateOrPivotTotalDataResponse(List<string[]> data, IList<SQLInfoColumnEntity> metaData)
        {
            Data = data;
            MetaData = metaData;
        }

        public List<string[]> Data { get; set; }

        public IList<SQLInfoColumnEntity> MetaData { get; set; }
    }
}
