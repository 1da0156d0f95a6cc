/*
 * Declares readers for an XElement's value and for a named attribute as a string, bool or generic
 * struct, each attribute read taking a default.
 */
using System.Xml.Linq;

namespace Dratalia.Interfaces
{
    public interface ILinqHelpers
    {
        IServiceManager ServiceManager { get; set; }

        string GetXElementValue(XElement element);

        string GetXElementAttributeValue(XElement element, XName attributeName, string defaultValue = "");

        bool GetXElementAttributeValue(XElement element, XName attributeName, bool defaultValue);

        TEnum GetXElementAttributeValue<TEnum>(XElement element, XName attributeName, TEnum defaultValue)
            where TEnum : struct;
    }
}
