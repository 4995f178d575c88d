/*
 * Callback signature mapping a request XmlDocument to its response document.
 */
namespace ExternalComms
{
    using System.Xml;

    public delegate XmlDocument ProcessXMLRequest(XmlDocument request);
}
