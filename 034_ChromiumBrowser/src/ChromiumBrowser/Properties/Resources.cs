using System.Drawing;
using System.IO;

namespace ChromiumBrowser.Properties
{
    /// <summary>
    /// The window's icon and logo, embedded beside the code (plain placeholder images).
    /// </summary>
    internal static class Resources
    {
        internal static Icon AppIcon_202211 => new Icon(Open("AppIcon_202211.ico"));

        internal static Bitmap dratalia_logo_small => new Bitmap(Open("dratalia_logo_small.png"));

        private static Stream Open(string name) =>
            typeof(Resources).Assembly.GetManifestResourceStream("ChromiumBrowser.Properties.Images." + name);
    }
}
