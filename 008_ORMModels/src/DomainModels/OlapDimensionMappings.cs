/*
 * Groups the dimension mappings of one data source and builds a copy of another group retargeted
 * to a new data source, and in the second form to a new cube as well. Each copy gets a fresh id.
 * Only mappings whose FieldID is a key of the field dictionary are carried over; the others are
 * dropped.
 */
using System;
using System.Collections.Generic;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class OlapDimensionMappings : IAggregateRoot
    {
        public string DataSourceID { get; set; } = string.Empty;

        public List<OlapDimensionMapping> OlapDimensionMapping { get; set; } = new List<OlapDimensionMapping>();

        public OlapDimensionMappings()
        {
            
        }

        public OlapDimensionMappings(OlapDimensionMappings oldMappings, string dataSourceID, Dictionary<string, string> _fieldDictionary)
        {
            this.DataSourceID = dataSourceID;

            foreach (OlapDimensionMapping old in oldMappings.OlapDimensionMapping)
            {
                // "N" yields 32 hex digits without hyphens, and a GUID is made for every old
                // mapping, whether it is kept or not.
                string id = Guid.NewGuid().ToString("N");
                if (_fieldDictionary.ContainsKey(old.FieldID))
                {
                    this.OlapDimensionMapping.Add(new OlapDimensionMapping(old, dataSourceID, id, _fieldDictionary));
                }
            }
        }

        public OlapDimensionMappings(OlapDimensionMappings oldMappings, string cubeID, string dataSourceID, Dictionary<string, string> _fieldDictionary, Dictionary<string, string> _dimensionsDictionary)
        {
            this.DataSourceID = dataSourceID;

            foreach (OlapDimensionMapping old in oldMappings.OlapDimensionMapping)
            {
                string id = Guid.NewGuid().ToString("N");
                if (_fieldDictionary.ContainsKey(old.FieldID))
                {
                    // ContainsKey guards only the field lookup, so an old DimensionID missing from
                    // the dimension dictionary makes this constructor throw KeyNotFoundException.
                    this.OlapDimensionMapping.Add(new OlapDimensionMapping(old, cubeID, dataSourceID, id, _fieldDictionary, _dimensionsDictionary));
                }
            }
        }
    }

}
