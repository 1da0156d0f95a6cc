/*
 * Maps one cube dimension to a field of a data source, and can copy an existing mapping onto
 * another data source or cube by translating its ids through lookup dictionaries.
 */
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class OlapDimensionMapping : OlapMapping
    {
        public string DimensionID { get; set; } = string.Empty;

        public OlapDimensionMapping()
        {
            
        }

        public OlapDimensionMapping(string id, string cubeID, string dimensionID, string dataSourceID, string fieldID)
            : this()
        {
            ID = id;
            CubeID = cubeID;
            DimensionID = dimensionID;
            DataSourceID = dataSourceID;
            FieldID= fieldID;
        }

        /// <summary>
        /// Keeps the old cube and dimension, takes the new id and data source, and translates
        /// FieldID. For example, with {"F1": "F9"} an old FieldID of "F1" becomes "F9". A FieldID
        /// missing from the dictionary makes the indexer throw KeyNotFoundException.
        /// </summary>
        public OlapDimensionMapping(OlapDimensionMapping oldMapping, string dataSourceID, string id, Dictionary<string, string> fieldDictionary)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;
            this.CubeID = oldMapping.CubeID;            
            this.DimensionID = oldMapping.DimensionID;
            this.FieldID = fieldDictionary[oldMapping.FieldID];
        }

        //when using a different Cube than the dimension
        public OlapDimensionMapping(OlapDimensionMapping oldMapping, string cubeID, string dataSourceID, string id, Dictionary<string, string> fieldDictionary, Dictionary<string, string> dimensionDictionary)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;
            this.CubeID = cubeID;
            // Both dictionaries must contain the old ids, or the indexer throws
            // KeyNotFoundException.
            this.DimensionID = dimensionDictionary[oldMapping.DimensionID];
            this.FieldID = fieldDictionary[oldMapping.FieldID];
        }
    }
}
