namespace Dratalia.DBProviders.Abstractions;

/// <summary>
/// One column pair of a foreign key between a table and its parent.
/// </summary>
public class BISqlForeignKeyPairMetaData
{
}
