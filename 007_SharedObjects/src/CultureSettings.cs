using System.Globalization;

namespace Shared.Objects
{
    /// <summary>
    /// The culture that values are read and written in wherever the text must not depend on the
    /// machine's regional settings.
    /// </summary>
    public static class CultureSettings
    {
        public static CultureInfo CaltetixDefaultCulture { get; } = CultureInfo.GetCultureInfo("en-US");
    }
}
