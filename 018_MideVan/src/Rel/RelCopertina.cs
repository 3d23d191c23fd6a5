using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Copertina della relazione: elementi di contenuto scritti prima del corpo,
    /// su una pagina propria. Una copertina senza elementi è vuota e non si scrive.
    /// </summary>
    public sealed class RelCopertina : IRelInsElementi, ICloneable, IXmlConvertibile
    {
        private RelEInsElementi m_ele;

        public RelCopertina()
        {
            m_ele = new RelEInsElementi();
        }

        /// <summary>
        /// Vero se la copertina non ha elementi.
        /// </summary>
        public bool Vuota
        {
            get { return m_ele.Numero == 0; }
        }

        /// <summary>
        /// Accoda un elemento alla copertina.
        /// </summary>
        public void Aggiungi(IRelElemento e)
        {
            m_ele.Aggiungi(e);
        }

        /// <summary>
        /// Scrive gli elementi della copertina con lo scrittore dato.
        /// </summary>
        public void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops)
        {
            m_ele.Esegui(s, opr, ops);
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelCopertina Clone()
        {
            RelCopertina ret = new RelCopertina();
            ret.m_ele = m_ele.Clone();
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelCopertina cfr = obj as RelCopertina;
            return cfr != null && m_ele.Equals(cfr.m_ele);
        }

        public override int GetHashCode()
        {
            return m_ele.Numero;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelCopertina", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            m_ele.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelCopertina");
            Rel.XmlLeggiFigli(rdr, r => m_ele.ConvertiDaXml(r, ns_uri));
        }
    }
}
