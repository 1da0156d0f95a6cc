/*
 * Carries writeback metadata for one table: environment, datasource and table identifiers, a load
 * error message, column metadata lists keyed by string, and the table relations.
 */
using Dratalia.DBProviders.Abstractions;
using System.Collections.Generic;

namespace BICoreModels.ViewModels.Workbook.Writeback
{
    public class WritebackMetadataViewModel
    {
        public string TableName { get; set; }
        public string DatasourceId { get; set; }
        public string EnvironnementId { get; set; }
        public string LoadErrorMessage { get; set; }
        public Dictionary<string, IList<BISqlColumnMetaData>> TablesColumns { get; set; }
        public BISqlTableRelations Relations { get; set; }
    }
}
