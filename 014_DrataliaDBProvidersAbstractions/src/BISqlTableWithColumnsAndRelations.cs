/*
 * Groups a table name, a map from each table name to its columns, and the relation tree.
 */
using System.Collections.Generic;

namespace Dratalia.DBProviders.Abstractions;

public class BISqlTableWithColumnsAndRelations
{
    public string TableName { get; set; }
    public Dictionary<string, IList<BISqlColumnMetaData>> TablesColumns { get; set; }
    public BISqlTableRelations Relations { get; set; }
}
