/*
 * Holds a generic list of schemas, typed by the caller's schema model.
 */
using System.Collections.Generic;

namespace Dratalia.DBProviders.Abstractions
{
    public interface ISupportsSchemas<T>
    {
        IList<T> Schemas { get; set; }
    }
}
