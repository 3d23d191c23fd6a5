using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Riga di una tabella: le sue celle nell'ordine di inserimento.
    /// </summary>
    public sealed class RelTabRiga : ICloneable, IXmlConvertibile
    {
        private List<RelTabCella> m_cel;

        /// <summary>
        /// Crea una riga vuota, da inserire poi in una tabella.
        /// </summary>
        public RelTabRiga()
        {
            m_cel = new List<RelTabCella>();
        }

        /// <summary>
        /// Crea una riga vuota e la accoda alla tabella data.
        /// </summary>
        public RelTabRiga(RelETabella tab)
            : this()
        {
            tab.Inserisci(this);
        }

        /// <summary>
        /// Restituisce il numero di celle.
        /// </summary>
        public int Numero
        {
            get { return m_cel.Count; }
        }

        /// <summary>
        /// Restituisce l'i-esima cella.
        /// </summary>
        public RelTabCella this[int i]
        {
            get { return m_cel[i]; }
        }

        /// <summary>
        /// Accoda una cella alla riga.
        /// </summary>
        public void Inserisci(RelTabCella c)
        {
            m_cel.Add(c);
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelTabRiga Clone()
        {
            RelTabRiga ret = new RelTabRiga();
            foreach (RelTabCella c in m_cel)
            {
                ret.m_cel.Add(c.Clone());
            }
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelTabRiga cfr = obj as RelTabRiga;
            if (cfr == null || cfr.m_cel.Count != m_cel.Count)
            {
                return false;
            }
            for (int i = 0; i < m_cel.Count; i++)
            {
                if (!object.Equals(m_cel[i], cfr.m_cel[i]))
                {
                    return false;
                }
            }
            return true;
        }

        public override int GetHashCode()
        {
            return m_cel.Count;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelTabRiga", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            foreach (RelTabCella c in m_cel)
            {
                c.ConvertiInXml(wrt, ns_uri);
            }
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelTabRiga");
            m_cel.Clear();
            Rel.XmlLeggiFigli(rdr, r =>
            {
                RelTabCella c = new RelTabCella();
                c.ConvertiDaXml(r, ns_uri);
                m_cel.Add(c);
            });
        }
    }
}
