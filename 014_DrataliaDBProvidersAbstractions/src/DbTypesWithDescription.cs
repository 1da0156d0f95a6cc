/*
 * Describes a system DbType and its script-side type, both as enums and as strings, with a
 * description. It also says whether precision and scale apply, with their defaults and maximums.
 */
using Dratalia.Globals.Enums;
using System.Data;

namespace Dratalia.DBProviders.Abstractions;

public class DbTypesWithDescription 
{
    public DbType DbType { get; set; }
    public string DbTypeString { get; set; }
    public JavaScriptType JsType { get; set; }
    public string JsTypeString { get; set; }
    public string Description { get; set; }
    public bool SupportScale { get; set; }
    public bool SupportPrecision { get; set; }
    public int DefaultPrecision { get; set; }
    public int DefaultScale { get; set; }
    public int MaxPrecision { get; set; }
    public int MaxScale { get; set; }
    public bool SupportsMaxPrecision { get; set; }
}
