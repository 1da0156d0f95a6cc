/*
 * Extends column metadata with a free-text description and can be built by copying an existing
 * column.
 */
using System;

namespace Dratalia.DBProviders.Abstractions;
public class BISqlColumnMetaDataWithDescription : BISqlColumnMetaData
{
    public string ColumnDescription { get; set; } = string.Empty;

    public BISqlColumnMetaDataWithDescription()
    {
    }

    /// <summary>
    /// Throws ArgumentNullException on null. Copies every base property except BaseTableName, which
    /// stays empty, and leaves ColumnDescription empty for the caller to fill.
    /// </summary>
    public BISqlColumnMetaDataWithDescription(BISqlColumnMetaData sqlColumnMetaData)
    {
        if (sqlColumnMetaData is null) 
            throw new ArgumentNullException(nameof(sqlColumnMetaData));

        ColumnName = sqlColumnMetaData.ColumnName;
        ColumnOrdinal = sqlColumnMetaData.ColumnOrdinal;
        Precision = sqlColumnMetaData.Precision;
        Scale = sqlColumnMetaData.Scale;
        DataType = sqlColumnMetaData.DataType;
        ProviderDbType = sqlColumnMetaData.ProviderDbType;
        SystemDBType = sqlColumnMetaData.SystemDBType;
        JSType = sqlColumnMetaData.JSType;
        IsLong = sqlColumnMetaData.IsLong;
        IsNullable = sqlColumnMetaData.IsNullable;
        IsUsable = sqlColumnMetaData.IsUsable;
        IsKey = sqlColumnMetaData.IsKey;
    }
}
