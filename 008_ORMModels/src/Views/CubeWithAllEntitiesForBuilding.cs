/*
 * A cube record with its settings, measures, slices and data source mappings, shaped for
 * Insight.Database. ID is the record key that child measure and slice rows attach to, filling
 * Measures and Slices. Clone uses MemberwiseClone, a shallow copy, so the copy shares the three
 * lists with the original.
 */
using BICoreModels;
using BICoreModels.Views;
using Insight.Database;
using System;
using System.Collections.Generic;

namespace ORMModels.Views
{
    public class CubeWithAllEntitiesForBuilding : ICloneable
    {
        [RecordId]
        public string? ID { get; set; }
        public string? Description { get; set; }
        public string? CubeTableName { get; set; }
        public DataSourceType DatabaseType { get; set; }
        public bool IsActive { get; set; }
        public bool DeactivateOnFailure { get; set; }
        public bool IsDescriptionCube { get; set; }
        public bool IsLoggingActive { get; set; }
        public bool IsNotContainingNull { get; set; }
        public bool UseColumnStore { get; set; }
        public bool DisableIndexDuringRefresh { get; set; }
        public DateTime? LastBuildStructureDate { get; set; }
        [ChildRecords]
        public List<RawMeasureView> Measures { get; set; } = new();
        [ChildRecords]
        public List<SliceWithDimensionsView> Slices { get; set; } = new();
        //Mapping related
        public List<MappingOlapDataSourceAndCentralPointDataSource> DataSourceMappings { get; set; } = new();

        public object Clone()
        {
            // Changing a list's contents through the clone also changes the original. Assigning a
            // new list to the clone does not.
            return MemberwiseClone();
        }
    }
}
