/*
 * Carries one data-service payload: column metadata, string rows, an aggregated name-to-value map,
 * the ISqlGenerator and ViewEntity in use, and an environment ID.
 */
using BICoreModels.Interfaces;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class DrataliaServiceDataRepository
    {
        public IList<SQLInfoColumnEntity> MetaData { get; set; }
        public List<string[]> Data { get; set; }
        public Dictionary<string, object> AggregatedDataAndMetadata { get; set; }
        public ISqlGenerator SqlGen { get; set; }
        public ViewEntity ProcessView { get; set; }
        public string EnvId { get; set; }
    }
}
