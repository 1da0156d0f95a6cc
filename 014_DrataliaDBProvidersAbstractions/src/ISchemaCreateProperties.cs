/*
 * Names a schema to create and the provider type hosting it.
 */
using Dratalia.DBProviders.Abstractions;
using System;

namespace Dratalia.DBProviders.Abstractions
{
    public interface ISchemaCreateProperties
    {
        string SchemaName { get; set; }

        ProviderConnectionType Type { get; set; }
    }
}
