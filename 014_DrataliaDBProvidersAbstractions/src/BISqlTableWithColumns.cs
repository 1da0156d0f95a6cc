/*
 * Table metadata that carries its column list, which starts empty.
 */
using System;
using System.Collections.Generic;

namespace Dratalia.DBProviders.Abstractions;
public class BISqlTableWithColumns : BISqlTableMetaData
{
    public IList<BISqlColumnMetaData> Columns { get; set; } = new List<BISqlColumnMetaData>();

    public BISqlTableWithColumns()
    {
    }

    /// <summary>
    /// Throws on null and copies the catalog, object and schema names. TableType keeps its default
    /// and Columns stays empty.
    /// </summary>
    public BISqlTableWithColumns(BISqlTableMetaData table)
    {
        if (table == null)
            throw new ArgumentNullException(nameof(table));

        CatalogName = table.CatalogName;
        ObjectName = table.ObjectName;
        SchemaName = table.SchemaName;
    }
}
