/*
 * Lists the cultures tied to a resource type and picks an available culture or a fallback for a
 * requested one.
 */
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Wix.Common.UI
{
    public interface ICultureHelper
    {
        IEnumerable<CultureInfo> GetCultures(Type resource);

        CultureInfo GetAvailableCultureOrDefault(CultureInfo cultureInfo, Type resource);
    }
}
