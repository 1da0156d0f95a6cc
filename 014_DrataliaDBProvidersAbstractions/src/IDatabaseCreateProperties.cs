/*
 * Settings for creating a named database on a provider type, with an IfNotExists flag.
 */
using Dratalia.DBProviders.Abstractions;
using System;

namespace Dratalia.DBProviders.Abstractions
{
    public interface IDatabaseCreateProperties
    {
        string DatabaseName { get; set; }

        ProviderConnectionType Type { get; set; }

        bool IfNotExists { get; set; }
    }
}
