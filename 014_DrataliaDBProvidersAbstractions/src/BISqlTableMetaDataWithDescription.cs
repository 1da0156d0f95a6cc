/*
 * Adds a description to table metadata and can be built by copying plain table metadata.
 */
using System;

namespace Dratalia.DBProviders.Abstractions;
public class BISqlTableMetaDataWithDescription : BISqlTableMetaData
{
    public string TableDescription { get; set; } = string.Empty;

    public BISqlTableMetaDataWithDescription()
    {
    }

    /// <summary>
    /// Throws on null, copies the three name parts and TableType, and leaves TableDescription
    /// empty.
    /// </summary>
    public BISqlTableMetaDataWithDescription(BISqlTableMetaData sqlTableMetaData)
    {
        if (sqlTableMetaData == null)
            throw new ArgumentNullException(nameof(sqlTableMetaData));

        CatalogName = sqlTableMetaData.CatalogName;
        SchemaName = sqlTableMetaData.SchemaName;
        ObjectName = sqlTableMetaData.ObjectName;
        TableType = sqlTableMetaData.TableType;
    } 
}
