/*
 * Describes an index on a table: its type, uniqueness, primary-key flag and ordered column list.
 */
namespace Dratalia.DBProviders.Abstractions;

public class BISqlIndexMetaData : IEquatable<BISqlIndexMetaData>
{
    public string Name { get; set; }
    public DbIndexType IndexType { get; set; }
    public string TableName { get; set; }
    public bool IsUnique { get; set; }
    public bool IsPrimaryKey { get; set; }
    public List<BISqlIndexColumnMetaData> Columns { get; set; }


    #region

    /// <summary>
    /// Hashes only the scalar fields. Indexes that differ only in their columns share a hash but
    /// still compare unequal.
    /// </summary>
    public override int GetHashCode()
    {
        return new { Name, TableName, IsUnique, IndexType }.GetHashCode();
    }

    public override bool Equals(object obj)
    {
        return Equals(obj as BISqlIndexMetaData);
    }

    /// <summary>
    /// Equal when name, table, uniqueness and index type match and both column lists hold equal
    /// columns in the same order. IsPrimaryKey is not compared.
    /// </summary>
    public bool Equals(BISqlIndexMetaData other)
    {
        if (other == null) return false;
        if (ReferenceEquals(this, other)) return true;
        return 
            Name == other.Name 
            && TableName == other.TableName
            && IsUnique == other.IsUnique
            && IndexType == other.IndexType
            && Columns.SequenceEqual(other.Columns);
    }

    #endregion 
}
