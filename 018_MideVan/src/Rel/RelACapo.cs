/*
 * A line break among the inline items of a paragraph, cell or caption, carrying no data: any two
 * instances are equal and hash to 1, and its XML form is an empty RelACapo element with only a
 * version attribute.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// A capo all'interno di un paragrafo, di una cella o di una didascalia.
    /// </summary>
    public sealed class RelACapo : IRelInlinea
    {
        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelACapo Clone()
        {
            return new RelACapo();
        }

        public override bool Equals(object obj)
        {
            return obj is RelACapo;
        }

        public override int GetHashCode()
        {
            return 1;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelACapo", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelACapo");
            // Nothing is stored, so any child content met while reading is skipped.
            Rel.XmlLeggiFigli(rdr, r => r.Skip());
        }
    }
}
