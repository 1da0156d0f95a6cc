/*
 * Positional record pairing a yes-or-no aggregation support answer with its reason; records
 * compare by value.
 */
namespace Dratalia.DBProviders.Abstractions;
public record AggregationSupportResult(bool IsSupported, string Reason);
