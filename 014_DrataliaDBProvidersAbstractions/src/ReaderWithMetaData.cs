/*
 * Pairs rows of type T with the column metadata that describes them.
 */
using System.Collections.Generic;

namespace Dratalia.DBProviders.Abstractions;
public class ReaderWithMetaData<T>
{
    public List<BISqlColumnMetaData> MetaData { get; set; }
    public List<T> Data { get; set; }
}
