using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Oggetto che si scrive in XML e si ricostruisce dallo stesso XML.
    /// </summary>
    public interface IXmlConvertibile
    {
        /// <summary>
        /// Scrive l'oggetto come elemento XML nel namespace ns_uri.
        /// </summary>
        void ConvertiInXml(XmlWriter wrt, string ns_uri);

        /// <summary>
        /// Ricostruisce l'oggetto dall'elemento su cui è posizionato rdr e lascia il lettore
        /// oltre la fine dell'elemento.
        /// </summary>
        void ConvertiDaXml(XmlReader rdr, string ns_uri);
    }
}
