/*
 * Table metadata with a description and a list of described columns. It can be built from either a
 * described table or a table with columns.
 */
using System;
using System.Collections.Generic;

namespace Dratalia.DBProviders.Abstractions;
public class BISqlTableWithColumnsAndDescription : BISqlTableMetaDataWithDescription
{
    public IList<BISqlColumnMetaDataWithDescription> ColumnsWithDescription { get; set; } = new List<BISqlColumnMetaDataWithDescription>();

    public BISqlTableWithColumnsAndDescription()
    {
    }

    /// <summary>
    /// Copies the names and the description. The source type has no columns, so the column list
    /// stays empty.
    /// </summary>
    public BISqlTableWithColumnsAndDescription(BISqlTableMetaDataWithDescription tableWithDescription)
    {
        if (tableWithDescription == null)
            throw new ArgumentNullException(nameof(tableWithDescription));

        CatalogName = tableWithDescription.CatalogName;
        ObjectName = tableWithDescription.ObjectName;
        SchemaName = tableWithDescription.SchemaName;
        TableDescription = tableWithDescription.TableDescription;
    }

    /// <summary>
    /// Copies the names and wraps each source column, in order, into a described column with an
    /// empty description. TableDescription stays empty.
    /// </summary>
    public BISqlTableWithColumnsAndDescription(BISqlTableWithColumns tableWithDescription)
    {
        if (tableWithDescription == null)
            throw new ArgumentNullException(nameof(tableWithDescription));

        CatalogName = tableWithDescription.CatalogName;
        ObjectName = tableWithDescription.ObjectName;
        SchemaName = tableWithDescription.SchemaName;
        
        foreach (var col in tableWithDescription.Columns)
        {
            ColumnsWithDescription.Add(new BISqlColumnMetaDataWithDescription(col));
        }
    }
}
