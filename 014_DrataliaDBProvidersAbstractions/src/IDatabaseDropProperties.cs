/*
 * Names the database to drop and its provider type.
 */
using Dratalia.DBProviders.Abstractions;
using System;

namespace Dratalia.DBProviders.Abstractions
{
    public interface IDatabaseDropProperties
    {
        string DatabaseName { get; set; }

        ProviderConnectionType Type { get; set; }
    }
}
