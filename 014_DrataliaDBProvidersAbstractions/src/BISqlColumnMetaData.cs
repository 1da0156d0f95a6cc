/*
 * Describes one column: its name, position, size, provider and system types, script-side type and
 * flags. Two instances are equal when name, ordinal, precision, scale, data type, provider type,
 * script type and the long, nullable and key flags all match. SystemDBType, IsUsable and
 * BaseTableName play no part in equality. The hash mixes a subset of those same fields, so equal
 * columns always hash alike.
 */
using System.Data;
using System.Diagnostics.CodeAnalysis;
using Dratalia.Globals.Enums;

namespace Dratalia.DBProviders.Abstractions;
public class BISqlColumnMetaData : IEquatable<BISqlColumnMetaData>
{
    public string ColumnName { get; set; } = string.Empty;
    public int ColumnOrdinal { get; set; }
    public int Precision { get; set; }
    public int Scale { get; set; }
    public virtual string DataType { get; set; } = string.Empty;
    public virtual int ProviderDbType { get; set; }
    public DbType SystemDBType { get; set; } = DbType.Object;
    public JavaScriptType JSType { get; set; }
    public bool IsLong { get; set; }
    public bool IsNullable { get; set; }
    public bool IsUsable { get; set; }
    public bool IsKey { get; set; }
    public string BaseTableName { get; set; } = string.Empty;

    /// <summary>
    /// Example: column Id with DataType int gives "Id (int)".
    /// </summary>
    public override string ToString()
    {
        return ColumnName + " (" + DataType + ")";
    }

    #region " IEquatable Implementation "
    /// <summary>
    /// A null or non-column argument becomes null through as, so it compares unequal.
    /// </summary>
    public override bool Equals(object obj)
    {
        return Equals(obj as BISqlColumnMetaData);
    }

    public bool Equals(BISqlColumnMetaData other)
    {
        if (other == null) return false;
        if (ReferenceEquals(this, other)) return true;
        return ColumnName == other.ColumnName &&
                ColumnOrdinal == other.ColumnOrdinal &&
                Precision == other.Precision &&
                Scale == other.Scale &&
                DataType == other.DataType &&
                ProviderDbType == other.ProviderDbType &&
                JSType == other.JSType &&
                IsLong == other.IsLong &&
                IsNullable == other.IsNullable &&
                IsKey == other.IsKey;
    }

    /// <summary>
    /// Starts at 27 and folds in each field by multiplying by 13 and adding its hash, and unchecked
    /// lets the product wrap instead of throwing. Precision and Scale are left out, which still
    /// keeps equal columns hashing alike.
    /// </summary>
    public override int GetHashCode()
    {
        unchecked
        {
            var hash = 27;
            hash = 13 * hash + ColumnName.GetHashCode();
            hash = 13 * hash + ColumnOrdinal.GetHashCode();
            hash = 13 * hash + DataType.GetHashCode();
            hash = 13 * hash + JSType.GetHashCode();
            hash = 13 * hash + ProviderDbType.GetHashCode();
            hash = 13 * hash + IsLong.GetHashCode();
            hash = 13 * hash + IsNullable.GetHashCode();
            hash = 13 * hash + IsKey.GetHashCode();
            return hash;
        }
    }
    #endregion
}
