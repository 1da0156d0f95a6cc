/*
 * Holds a schema name, an optional identifier string, a sequence number and a custom-schema flag.
 * It prints as just the name.
 */
using System;

namespace Dratalia.DBProviders.Abstractions;
public class BISqlSchemaMetaData
{
    public string SchemaName { get; set; } = string.Empty;
    public string? Guid { get; set; }
    public int Sequence { get; set; }
    public bool IsCustomSchema { get; set; } = false;

    public override string ToString()
    {
        return SchemaName;
    }
}
