/*
 * Maps one cube measure to a field of a data source, and can copy a mapping to another data source
 * or cube by translating its ids through dictionaries.
 */
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class OlapMeasureMapping : OlapMapping
    {
        public string MeasureID { get; set; } = string.Empty;

        public OlapMeasureMapping()
        {
        }

        public OlapMeasureMapping(string id, string cubeID, string measureID, string dataSourceID, string fieldID)
            : this()
        {
            ID = id;
            CubeID = cubeID;
            MeasureID = measureID;
            DataSourceID = dataSourceID;
            FieldID = fieldID;
        }

        /// <summary>
        /// Takes id before dataSourceID, the reverse of OlapDimensionMapping's copy constructor;
        /// both are strings, so a swap compiles. The old cube and measure are kept and FieldID is
        /// translated, for example "F1" to "F9" with {"F1": "F9"}.
        /// </summary>
        public OlapMeasureMapping(OlapMeasureMapping oldMapping, string id, string dataSourceID, Dictionary<string, string> fieldDictionary)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;            
            this.CubeID = oldMapping.CubeID;
            this.FieldID = fieldDictionary[oldMapping.FieldID];
            this.MeasureID = oldMapping.MeasureID;
        }

        //when using a different Cube than the measure
        public OlapMeasureMapping(OlapMeasureMapping oldMapping, string id, string cubeID, string dataSourceID, Dictionary<string, string> fieldDictionary, Dictionary<string, string> measuresDictionary)
        {
            this.ID = id;
            this.DataSourceID = dataSourceID;
            this.CubeID = cubeID;
            this.FieldID = fieldDictionary[oldMapping.FieldID];            
            // Throws KeyNotFoundException if the old MeasureID is not a key of measuresDictionary.
            this.MeasureID = measuresDictionary[oldMapping.MeasureID];
        }
    }

}
