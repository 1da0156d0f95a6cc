/*
 * Links a data source to a cube, with a description and a list of scripts that starts empty rather
 * than null.
 */
using System.Collections.Generic;

namespace BICoreModels.Views
{
    public class OlapDataSourceWithScriptsView
    {
        public string ID { get; set; }
        public string DataSourceID { get; set; }
        public string CubeID { get; set; }
        public string Description { get; set; }
        public List<string> Scripts { get; set; } = new List<string>();
    }
}
