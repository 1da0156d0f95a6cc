/*
 * Identifies a user-defined data type by catalog, schema and name. Catalog and schema compare with
 * case, but the name ignores case under the invariant culture. So MyType and MYTYPE in the same
 * catalog and schema are equal.
 */
namespace Dratalia.DBProviders.Abstractions;
public class BISqlUserDefinedDataTypesMetaData : IEquatable<BISqlUserDefinedDataTypesMetaData>
{
    public string Catalog { get; set; } = string.Empty;
    public string Schema { get; set; } = string.Empty;
    public string UserDefinedDataTypeName { get; set; } = string.Empty;

    /// <summary>
    /// Prints the schema and the name, for example "dbo (Money)"; the catalog is omitted.
    /// </summary>
    public override string ToString()
    {
        return Schema + " (" + UserDefinedDataTypeName + ")";
    }

    #region " IEquatable Implementation "
    public override bool Equals(object obj)
    {
        return Equals(obj as BISqlUserDefinedDataTypesMetaData);
    }

    public bool Equals(BISqlUserDefinedDataTypesMetaData other)
    {
        if (other == null) return false;
        if (ReferenceEquals(this, other)) return true;
        return Catalog == other.Catalog &&
               Schema == other.Schema &&
               String.Equals(UserDefinedDataTypeName, other.UserDefinedDataTypeName, StringComparison.InvariantCultureIgnoreCase);
    }

    /// <summary>
    /// Starts at 27 and multiplies by 13 before adding each part; unchecked lets overflow wrap
    /// instead of throwing.
    /// </summary>
    public override int GetHashCode()
    {
        unchecked
        {
            var hash = 27;
            hash = 13 * hash + Catalog.GetHashCode();
            hash = 13 * hash + Schema.GetHashCode();
            // The name is hashed without regard to case, in the same way that Equals compares it.
            hash = 13 * hash + StringComparer.InvariantCultureIgnoreCase.GetHashCode(UserDefinedDataTypeName);
            return hash;
        }
    }
    #endregion
}
