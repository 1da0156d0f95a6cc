/*
 * Identifies a trigger by name, schema and table, with value equality over those three strings.
 */
namespace Dratalia.DBProviders.Abstractions;

public class BISqlTriggerMetaData : IEquatable<BISqlTriggerMetaData>
{
    public string Name { get; set; }
    public string SchemaName { get; set; }
    public string TableName { get; set; }

    #region IEquatable 

    /// <summary>
    /// The anonymous-type hash covers exactly the fields Equals compares, so equal triggers hash
    /// alike.
    /// </summary>
    public override int GetHashCode()
    {
        return new { Name, SchemaName, TableName }.GetHashCode();
    }

    public override bool Equals(object obj)
    {
        return Equals(obj as BISqlTriggerMetaData);
    }

    public bool Equals(BISqlTriggerMetaData other)
    {
        if (other == null) return false;
        if (ReferenceEquals(this, other)) return true;

        return
      Name == other.Name
      && SchemaName == other.SchemaName
      && TableName == other.TableName;
    }

    #endregion
}
