/*
 * Carries a query result: rows as string arrays, column metadata, aggregate values and pivot data.
 */
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public class DataStructure
    {
        public string[][] Data { get; set; }

        public SQLInfoColumnEntity[] MetaData { get; set; }

        public string[] AggregateData { get; set; }

        public PivotEntity PivotData { get; set; }

        public DataStructure()
        {
        }

        /// <summary>
        /// A null metadata list leaves MetaData null. Otherwise the list is copied into a new
        /// array, so later changes to the caller's list do not show here.
        /// </summary>
        public DataStructure(string[][] data, IList<SQLInfoColumnEntity> metaData, string[] aggregateData, PivotEntity pivotData)
        {
            Data = data;
            if (metaData != null)
            {
                MetaData = metaData.ToArray();
            }
            AggregateData = aggregateData;
            PivotData = pivotData;
        }

        /// <summary>
        /// Same as the full constructor, but AggregateData and PivotData stay null.
        /// </summary>
        public DataStructure(string[][] data, IList<SQLInfoColumnEntity> metaData)
        {
            Data = data;
            if (metaData != null)
            {
                MetaData = metaData.ToArray();
            }
        }
    }
}
