// Stand-in for ShowMeTheXAML (shows the XAML source of controls at run time; not served here): a plain
// one. Init is the one member the wizard calls; with no XAML dictionary generated at build time there
// is nothing to load, so it only records that the display was initialised.
namespace ShowMeTheXAML
{
    public static class XamlDisplay
    {
        public static bool IsInitialized { get; private set; }

        public static void Init()
        {
            IsInitialized = true;
        }
    }
}
