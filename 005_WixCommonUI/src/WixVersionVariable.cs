/*
 * Caches a version-typed Burn engine variable as a System.Version, parsed on the first Get and
 * written back as text by Set.
 */
using System;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public class WixVersionVariable(IEngine engine, string variableName) : IWixVariable<Version>
    {
        private readonly IEngine _engine = engine;
        private bool _isValueRetrieved;
        private Version _value;

        public string VariableName { get; } = variableName;

        public Version Get()
        {
            if (!_isValueRetrieved)
            {
                // Version.Parse throws when the engine's text is null, empty or not a version, so
                // Get fails instead of returning null.
                _value = Version.Parse(_engine.GetVariableVersion(VariableName));
                _isValueRetrieved = true;
            }
            return _value;
        }

        public bool Set(Version value)
        {
            // Version's != compares values, so setting a Version equal to the cached one writes
            // nothing; before any Get the comparison is with null.
            if (_value != value)
            {
                _value = value;
                _engine.SetVariableVersion(VariableName, _value.ToString());
                return true;
            }
            return false;
        }

        public static implicit operator Version(WixVersionVariable wixVariable)
        {
            return wixVariable?.Get();
        }

        public static implicit operator string(WixVersionVariable wixVariable)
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
