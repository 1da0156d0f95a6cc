/*
 * Pairs a provider type name and code with a create format string and a system DbType.
 */
using System.Data;

namespace Dratalia.DBProviders.Abstractions;
public class BISqlDatatypeWithCreateFormatMetaData 
{
    public string TypeName { get; set; }
    public int ProviderDbType { get; set; }
    public string CreateFormat { get; set; }
    public DbType SystemDbType { get; set; }

    #region " IEquatable Implementation "

    /// <summary>
    /// A null argument, or one of another type, turns into null and compares unequal.
    /// </summary>
    public override bool Equals(object obj)
    {
        return Equals(obj as BISqlDatatypeWithCreateFormatMetaData);
    }

    /// <summary>
    /// Equal when all four properties match; the name and format strings compare ordinally and with
    /// case.
    /// </summary>
    public bool Equals(BISqlDatatypeWithCreateFormatMetaData other)
    {
        if (other == null) return false;
        if (ReferenceEquals(this, other)) return true;
        return TypeName == other.TypeName &&
               ProviderDbType == other.ProviderDbType &&
                CreateFormat == other.CreateFormat &&
               SystemDbType == other.SystemDbType;
    }

    /// <summary>
    /// Uses the same 27-then-times-13 mixing as the column class over all four properties, so equal
    /// instances hash alike.
    /// </summary>
    public override int GetHashCode()
    {
        unchecked
        {
            var hash = 27;
            hash = 13 * hash + TypeName.GetHashCode();
            hash = 13 * hash + ProviderDbType.GetHashCode();
            hash = 13 * hash + CreateFormat.GetHashCode();
            hash = 13 * hash + SystemDbType.GetHashCode();
            return hash;
        }
    }

    #endregion
}
