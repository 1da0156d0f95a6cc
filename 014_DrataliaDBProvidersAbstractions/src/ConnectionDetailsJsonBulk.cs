/*
 * Connection record whose details travel as one JSON string, empty by default.
 */
namespace Dratalia.DBProviders.Abstractions;
public class ConnectionDetailsJsonBulk : ConnectionBase
{
    public string Json { get; set; } = string.Empty;
}
