/*
 * Adds a catalog name to schema metadata.
 */
namespace Dratalia.DBProviders.Abstractions;
public class BISqlSchemaAndCatalogMetadata : BISqlSchemaMetaData
{
    public string CatalogName { get; set; } = string.Empty;

    /// <summary>
    /// Example: catalog Sales and schema dbo give "Sales.dbo".
    /// </summary>
    public override string ToString()
    {
        return $"{CatalogName}.{SchemaName}";
    }
}
