using Dratalia.DBProviders.Abstractions;
using System;
using System.Collections.Generic;

namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// BuildConnectionString combines the parameter dictionary and the timeout pair into one string
    /// for the provider given by Type.
    /// </summary>
    public interface IProviderConnectionInformation
    {
        ProviderConnectionType Type { get; }

        string BuildConnectionString();

        Dictionary<string, ConnectionStringParamValue> ConnectionStringParameters { get; set; }

        /// <summary>
        /// Gets or sets the timeout for connecting to the data source in seconds. If not specified, the timeout will default to 30 seconds.
        /// </summary>
        ConnectionTimeoutKeyValuePair ConnectionTimeoutKeyValue { get; set; }
    }
}
