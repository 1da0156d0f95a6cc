/*
 * WPF binding used as a markup extension to show localized text: it binds one-way to
 * ResourceHelper.Instance through an indexer path built from the resource key.
 */
using System;
using System.Windows.Data;

namespace Wix.Common.UI
{
    public class ResourceExtension : Binding
    {
        public ResourceExtension()
        {
            Mode = BindingMode.OneWay;
            Source = ResourceHelper.Instance; ;
        }

        public ResourceExtension(string name)
            : base("[" + name + "]")
        {
            Mode = BindingMode.OneWay;
            Source = ResourceHelper.Instance;
            // The key itself is the fallback, so an unresolved binding displays the raw key.
            FallbackValue = name;
        }

        public String Key
        {
            set
            {
                Path = new System.Windows.PropertyPath("[" + value + "]");
                FallbackValue = value;
            }
        }
    }
}
