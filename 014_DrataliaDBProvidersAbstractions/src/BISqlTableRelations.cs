/*
 * Tree node of table relations: a table, its parent table, its foreign key pairs and its child
 * nodes, all nullable.
 */
using System.Collections.Generic;

namespace Dratalia.DBProviders.Abstractions;

public class BISqlTableRelations
{
    public string? TableName { get; set; }
    public string? ParentTableName { get; set; }
    public List<BISqlForeignKeyPairMetaData?>? KeyPairs { get; set; }
    public List<BISqlTableRelations?>? Children { get; set; }
}
