/*
 * Holds a connection string parameter's value and its parameter type.
 */
namespace Dratalia.DBProviders.Abstractions;
public class ConnectionStringParamValue
{
    public ConnectionStringParamValue() { }

    public ConnectionStringParamValue(string paramValue)
    {
        ParamValue = paramValue;
    }

    public ConnectionStringParamValue(string paramValue, ConnectionStringParameterType paramType)
    { 
        ParamValue = paramValue;
        ParamType = paramType;
    }

    public string ParamValue { get; set; }
    /// <summary>
    /// Defaults to Option, so the parameterless and value-only constructors both produce an Option
    /// parameter.
    /// </summary>
    public ConnectionStringParameterType ParamType { get; set; } = ConnectionStringParameterType.Option;
}
