/*
 * Describes one OLAP cube slice: whether it is the main one, its record count, the table and field
 * mappings and dimension keys it uses, the last successful end date, current job status and
 * action, and its time zone.
 */
using System;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class OlapCubeBestSliceView
    {
        public string ID { get; set; }
        public bool IsMainSlice { get; set; }
        public long RecordCount { get; set; }
        public List<ProcessFieldTableMapping> TableAndFieldMappingsUsed { get; set; }
        public List<string> DimensionKeys { get; set; }
        public DateTime? LastSuccessfulEndDateForACube { get; set; }
        public BICoreModels.OlapJobStatus CurrentCubeJobStatus { get; set; }
        public BICoreModels.OlapJobAction CurrentCubeJobAction { get; set; }
        public string TimeZone { get; set; }
        public TimeSpan? TimeZoneOffSet { get; set; }
    }
}
