/*
 * Points to a writeback table by environment, datasource and table name, with a list of formula
 * IDs that starts empty.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels.Workbook.Writeback
{
    public class WritebackEntityRef
    {
        public string EnvironmentId { get; set; }
        public string DatasourceId { get; set; }
        public string TableName { get; set; }

        public List<string> FormulaIds { get; set; } = new List<string>();
    }
}
