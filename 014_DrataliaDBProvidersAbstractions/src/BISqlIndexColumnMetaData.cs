/*
 * Describes one index column by name, position in the index and sort order, with value equality
 * over all three.
 */
namespace Dratalia.DBProviders.Abstractions;

public class BISqlIndexColumnMetaData : IEquatable<BISqlIndexColumnMetaData>
{
    public string Name { get; set; }
    public int OrdinalPosition { get; set; }
    public IndexSortOrder SortOrder { get; set; }


    #region IEquatable 

    /// <summary>
    /// The anonymous type hashes exactly the fields Equals compares, so equal columns share a hash.
    /// </summary>
    public override int GetHashCode()
    {
        return new { Name, OrdinalPosition, SortOrder }.GetHashCode();
    }

    public override bool Equals(object obj)
    {
        return Equals(obj as BISqlIndexColumnMetaData);
    }

    public bool Equals(BISqlIndexColumnMetaData other)
    {
        if (other == null) return false;
        if (ReferenceEquals(this, other)) return true;
        return
            Name == other.Name
            && OrdinalPosition == other.OrdinalPosition
            && SortOrder == other.SortOrder;            
    }

    #endregion 
}
