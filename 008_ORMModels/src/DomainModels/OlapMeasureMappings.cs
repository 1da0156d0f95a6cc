/*
 * Groups the measure mappings of one data source and builds a retargeted copy of another group for
 * a new data source, and in the second form for a new cube too. Old mappings whose FieldID is not
 * a key of the field dictionary are dropped, and the rest are copied with fresh ids.
 */
using System;
using System.Collections.Generic;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class OlapMeasureMappings : IAggregateRoot
    {
        public string DataSourceID { get; set; } = string.Empty; 

        public List<OlapMeasureMapping> OlapMeasureMapping { get; set; } = new List<OlapMeasureMapping>();

        public OlapMeasureMappings()
        {
            
        }

        public OlapMeasureMappings(OlapMeasureMappings oldMeasureMappings, string dataSourceID, Dictionary<string, string> _fieldDictionary)
        {
            this.DataSourceID = dataSourceID;

            foreach (OlapMeasureMapping old in oldMeasureMappings.OlapMeasureMapping)
            {
                // A new 32-hex-digit id is drawn for every old mapping, including those the check
                // then skips.
                string id = Guid.NewGuid().ToString("N");
                if (_fieldDictionary.ContainsKey(old.FieldID))
                {
                    this.OlapMeasureMapping.Add(new OlapMeasureMapping(old, id, dataSourceID, _fieldDictionary));
                }
            }
        }

        //when using a different Cube than the measure
        public OlapMeasureMappings(OlapMeasureMappings oldMeasureMappings, string cubeID, string dataSourceID, Dictionary<string, string> _fieldDictionary, Dictionary<string, string> _measuresDictionary)
        {
            this.DataSourceID = dataSourceID;

            foreach (OlapMeasureMapping old in oldMeasureMappings.OlapMeasureMapping)
            {
                string id = Guid.NewGuid().ToString("N");
                if (_fieldDictionary.ContainsKey(old.FieldID))
                {
                    // Only the field lookup is guarded, so a kept mapping whose MeasureID is
                    // missing from the measures dictionary makes this constructor throw
                    // KeyNotFoundException.
                    this.OlapMeasureMapping.Add(new OlapMeasureMapping(old, id, cubeID, dataSourceID, _fieldDictionary, _measuresDictionary));
                }
            }
        }
    }

}
