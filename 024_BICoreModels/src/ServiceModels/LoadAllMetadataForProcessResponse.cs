/*
 * Returns process column metadata as an IList of SQLInfoColumnEntity, with a success flag and a
 * trace event. The constructor stores the list reference as given, so it may be null or empty.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class LoadAllMetadataForProcessResponse
    {
        public LoadAllMetadataForProcessResponse() { }
        public LoadAllMetadataForProcessResponse(bool loadAllMetadataForProcessResult, IList<SQLInfoColumnEntity> metaData, IDrataliaTraceEvent eventEntity)
        {
            LoadAllMetadataForProcessResult = loadAllMetadataForProcessResult;
            MetaData = metaData;
            EventEntity = eventEntity;
        }

        public bool LoadAllMetadataForProcessResult { get; set; }

        public IList<SQLInfoColumnEntity> MetaData { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
