/*
 * Caches a Burn engine string variable as a read-only SecureString, read once on the first Get and
 * written back by Set with its semicolons doubled.
 */
using System.Security;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public class WixSecureStringVariable(IEngine engine, string variableName) : IWixVariable<SecureString>
    {
        private readonly IEngine _engine = engine;
        private bool _isValueRetrieved;
        private SecureString _value;

        public string VariableName { get; } = variableName;

        public SecureString Get()
        {
            if (!_isValueRetrieved)
            {
                var stringValue = _engine.GetVariableString(VariableName);
                // Undoes the doubling that Set applies: a stored a;;b reads back as a;b. A null
                // engine value leaves the cache null, and the flag below stops later calls from
                // reading again.
                stringValue = stringValue?.Replace(";;", ";");
                if (stringValue != null)
                {
                    _value = new SecureString();
                    foreach (char c in stringValue)
                        _value.AppendChar(c);
                    _value.MakeReadOnly();
                }

                _isValueRetrieved = true;
            }
            return _value;
        }

        public bool Set(SecureString value)
        {
            // Compares references, not contents, so a new SecureString with the same text is still
            // written; before any Get the comparison is with null.
            if (_value != value)
            {
                _value = value;
                // Doubles ";" so the read side can undo it; the value is written unformatted so
                // the engine stores it as given.
                var stringValue = value != null ? value.ToUnsecureString().Replace(";", ";;") : null;
                _engine.SetVariableString(VariableName, stringValue, false);
                return true;
            }
            return false;
        }

        public static implicit operator SecureString(WixSecureStringVariable wixVariable)
        {
            return wixVariable?.Get();
        }
    }
}
