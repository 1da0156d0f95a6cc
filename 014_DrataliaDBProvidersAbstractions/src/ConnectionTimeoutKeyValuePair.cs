/*
 * int.MinValue marks an unset timeout value. Support requires both a non-empty key and a set
 * value.
 */
namespace Dratalia.DBProviders.Abstractions;
public class ConnectionTimeoutKeyValuePair
{
    public string Key { get; set; } = string.Empty;
    public int Value { get; set; } = int.MinValue;
    public bool IsConnectionTimeoutSupported => !string.IsNullOrEmpty(Key) && Value != int.MinValue;
}
