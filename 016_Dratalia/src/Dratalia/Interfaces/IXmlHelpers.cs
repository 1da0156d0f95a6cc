/*
 * Declares XmlNode helpers that read an attribute, the node's value or a named sub-node's value as
 * strings, plus an attribute existence test.
 */
using System.Xml;

namespace Dratalia.Interfaces
{
    public interface IXmlHelpers
    {
        IServiceManager ServiceManager { get; set; }

        string GetXmlNodeAttributeValue(XmlNode node, string attributeName);

        string GetXmlNodeValue(XmlNode node);

        string GetXMLSubNodeValue(XmlNode node, string subNodeName);

        bool IsAttributeFound(XmlNode node, string attributeName);
    }
}
