/*
 * Whether and how result rows are limited: the limit type, its position in the query and the
 * expression text.
 */
namespace Dratalia.DBProviders.Abstractions;

public class ResultSetLimit
{
    public bool SupportsLimit { get; set; }
    public ResultSetLimitType LimitType { get; set; }
    public ResultSetLimitPosition LimitPosition { get; set; }
    public string LimitExpression { get; set; } = string.Empty;
}
