/*
 * Identifies a table-like object by catalog, schema and name, along with its object type. Equality
 * and hashing use only the three name parts, compared ordinally and with case, so TableType has no
 * effect on them.
 */
namespace Dratalia.DBProviders.Abstractions;
public class BISqlTableMetaData : IEquatable<BISqlTableMetaData>
{


    public string CatalogName { get; set; } = string.Empty;
    public string SchemaName { get; set; } = string.Empty;
    public string ObjectName { get; set; } = string.Empty;
    public ObjectType TableType { get; set; }

    /// <summary>
    /// Joins the non-empty name parts with dots. Sales, dbo and Orders give "Sales.dbo.Orders",
    /// Sales with no schema gives "Sales.Orders", and dbo alone gives "dbo.Orders". With no object
    /// name it falls back to the type's full name.
    /// </summary>
    public override string ToString()
    {
        if (string.IsNullOrEmpty(ObjectName))
            return base.ToString(); 

        if (!string.IsNullOrEmpty(CatalogName)) 
        { 
            return !string.IsNullOrEmpty(SchemaName) ? $"{CatalogName}.{SchemaName}.{ObjectName}" : $"{CatalogName}.{ObjectName}";
        }

        return !string.IsNullOrEmpty(SchemaName) ? $"{SchemaName}.{ObjectName}" : ObjectName;
    }


    #region " IEquatable Implementation "

    /// <summary>
    /// Covers the same three parts Equals compares, so equal tables hash alike.
    /// </summary>
    public override int GetHashCode()
    {
        return new { CatalogName, SchemaName, ObjectName }.GetHashCode();
    }

    public override bool Equals(object obj)
    {
        return Equals(obj as BISqlTableMetaData);
    }

    public bool Equals(BISqlTableMetaData other)
    {
        if (other == null) return false;
        if (ReferenceEquals(this, other)) return true;
        return
            CatalogName == other.CatalogName
            && SchemaName == other.SchemaName
            && ObjectName == other.ObjectName;
    }
    #endregion 
}
