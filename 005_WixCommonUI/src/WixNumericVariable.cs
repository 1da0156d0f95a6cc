/*
 * Caches a numeric Burn engine variable: the value is read from the engine on the first Get and
 * written back to it by Set.
 */
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public class WixNumericVariable(IEngine engine, string variableName) : IWixVariable<long>
    {
        private readonly IEngine _engine = engine;
        private bool _isValueRetrieved;
        private long _value;

        public string VariableName { get; } = variableName;

        public long Get()
        {
            // The cache flag is set only here, so a Set before any Get does not stop the next Get
            // from reading the engine.
            if (!_isValueRetrieved)
            {
                _value = _engine.GetVariableNumeric(VariableName);
                _isValueRetrieved = true;
            }
            return _value;
        }

        public bool Set(long value)
        {
            // Compares with the cached value, which is 0 before any Get, so setting 0 first writes
            // nothing.
            if (_value != value)
            {
                _value = value;
                _engine.SetVariableNumeric(VariableName, _value);
                return true;
            }
            return false;
        }

        public static implicit operator long(WixNumericVariable wixVariable)
        {
            // A null wrapper converts to 0.
            return wixVariable?.Get() ?? 0;
        }

        public static implicit operator string(WixNumericVariable wixVariable)
        {
            if (wixVariable == null)
            {
                return null;
            }
            return wixVariable.ToString();
        }

        public override string ToString()
        {
            return Get().ToString();
        }
    }
}
