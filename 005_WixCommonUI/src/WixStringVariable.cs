using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    /// <summary>
    /// Typed view of a string engine variable, read from the engine once and then cached.
    /// </summary>
    public class WixStringVariable(IEngine engine, string variableName) : IWixVariable<string>
    {
        private readonly IEngine _engine = engine;
        private bool _isValueRetrieved;
        private string _value;

        public string VariableName { get; } = variableName;

        public string Get()
        {
            if (!_isValueRetrieved)
            {
                _value = _engine.GetVariableString(VariableName);
                _isValueRetrieved = true;
            }
            return _value;
        }

        /// <summary>
        /// A Set before any Get compares with null, so setting null first writes nothing; the value
        /// is written formatted, so the engine expands [Variable] references in it.
        /// </summary>
        public bool Set(string value)
        {
            if (_value != value)
            {
                _value = value;
                _engine.SetVariableString(VariableName, _value, true);
                return true;
            }
            return false;
        }

        public static implicit operator string(WixStringVariable wixVariable)
        {
            if (wixVariable == null)
            {
                return null;
            }
            return wixVariable.ToString();
        }

        public override string ToString()
        {
            return Get();
        }
    }
}
