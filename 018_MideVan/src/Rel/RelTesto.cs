using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Testo in linea con uno stile proprio facoltativo; senza stile proprio
    /// prende quello del paragrafo, della cella o della didascalia che lo contiene.
    /// </summary>
    public sealed class RelTesto : IRelInlinea
    {
        private string m_str;
        private RelStileTes m_sti;

        public RelTesto()
            : this(String.Empty, null)
        {
        }

        public RelTesto(string testo)
            : this(testo, null)
        {
        }

        /// <summary>
        /// Crea il testo con lo stile dato (null: senza stile proprio).
        /// </summary>
        public RelTesto(string testo, RelStileTes sti)
        {
            m_str = testo ?? String.Empty;
            m_sti = sti;
        }

        /// <summary>
        /// Restituisce o imposta il testo.
        /// </summary>
        public string Stringa
        {
            get { return m_str; }
            set { m_str = value ?? String.Empty; }
        }

        /// <summary>
        /// Restituisce o imposta lo stile proprio (null se non c'è).
        /// </summary>
        public RelStileTes Stile
        {
            get { return m_sti; }
            set { m_sti = value; }
        }

        /// <summary>
        /// Crea lo stile proprio del testo, con tutte le impostazioni non attive.
        /// </summary>
        public void StileCrea()
        {
            m_sti = new RelStileTes();
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelTesto Clone()
        {
            RelTesto ret = (RelTesto)MemberwiseClone();
            if ((object)m_sti != null)
            {
                ret.m_sti = m_sti.Clone();
            }
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelTesto cfr = obj as RelTesto;
            if (cfr == null)
            {
                return false;
            }
            return m_str == cfr.m_str && object.Equals(m_sti, cfr.m_sti);
        }

        public override int GetHashCode()
        {
            return m_str.GetHashCode();
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelTesto", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("str", ns_uri, m_str);
            if ((object)m_sti != null)
            {
                m_sti.ConvertiInXml(wrt, ns_uri);
            }
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelTesto");
            while (rdr.MoveToNextAttribute())
            {
                if (rdr.LocalName == "str")
                {
                    m_str = rdr.Value;
                }
            }
            m_sti = null;
            Rel.XmlLeggiFigli(rdr, r =>
            {
                m_sti = new RelStileTes();
                m_sti.ConvertiDaXml(r, ns_uri);
            });
        }
    }
}
