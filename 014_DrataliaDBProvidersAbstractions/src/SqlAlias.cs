/*
 * Whether aliases are supported and which prefix introduces them.
 */
namespace Dratalia.DBProviders.Abstractions;
public class SqlAlias
{
    public bool SupportsAlias { get; set; }
    public AliasPrefix Prefix { get; set; }
}
