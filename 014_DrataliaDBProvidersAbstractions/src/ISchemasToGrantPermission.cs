/*
 * Generic holder for the list of schemas to grant permissions on.
 */
using System.Collections.Generic;
using Dratalia.DBProviders.Abstractions;

namespace Dratalia.DBProviders.Abstractions
{
    public interface ISchemasToGrantPermission<T>
    {
        IList<T> SchemasToGrantPermission { get; set; }
    }
}
