using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Sequenza di elementi in linea (testi, immagini, a capo) di un paragrafo,
    /// di una cella di tabella o di una didascalia, nell'ordine di inserimento.
    /// </summary>
    public sealed class RelInsInlinea : ICloneable, IXmlConvertibile
    {
        private List<IRelInlinea> m_inl;

        public RelInsInlinea()
        {
            m_inl = new List<IRelInlinea>();
        }

        /// <summary>
        /// Restituisce il numero di elementi.
        /// </summary>
        public int Numero
        {
            get { return m_inl.Count; }
        }

        /// <summary>
        /// Restituisce l'i-esimo elemento.
        /// </summary>
        public IRelInlinea this[int i]
        {
            get { return m_inl[i]; }
        }

        /// <summary>
        /// Accoda un elemento in linea (testo, immagine o a capo).
        /// </summary>
        public void Aggiungi(IRelInlinea e)
        {
            m_inl.Add(e);
        }

        /// <summary>
        /// Accoda un testo senza stile proprio.
        /// </summary>
        public void Aggiungi(string testo)
        {
            m_inl.Add(new RelTesto(testo));
        }

        /// <summary>
        /// Accoda un testo con lo stile dato (null: senza stile proprio).
        /// </summary>
        public void Aggiungi(string testo, RelStileTes sti)
        {
            m_inl.Add(new RelTesto(testo, sti));
        }

        /// <summary>
        /// Toglie l'ultimo elemento e lo restituisce.
        /// </summary>
        public IRelInlinea Estrai()
        {
            IRelInlinea e = m_inl[m_inl.Count - 1];
            m_inl.RemoveAt(m_inl.Count - 1);
            return e;
        }

        /// <summary>
        /// Elimina l'i-esimo elemento.
        /// </summary>
        public void Elimina(int i)
        {
            m_inl.RemoveAt(i);
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelInsInlinea Clone()
        {
            RelInsInlinea ret = new RelInsInlinea();
            foreach (IRelInlinea e in m_inl)
            {
                ret.m_inl.Add((IRelInlinea)e.Clone());
            }
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelInsInlinea cfr = obj as RelInsInlinea;
            if (cfr == null || cfr.m_inl.Count != m_inl.Count)
            {
                return false;
            }
            for (int i = 0; i < m_inl.Count; i++)
            {
                if (!object.Equals(m_inl[i], cfr.m_inl[i]))
                {
                    return false;
                }
            }
            return true;
        }

        public override int GetHashCode()
        {
            return m_inl.Count;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelInsInlinea", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            foreach (IRelInlinea e in m_inl)
            {
                e.ConvertiInXml(wrt, ns_uri);
            }
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelInsInlinea");
            m_inl.Clear();
            Rel.XmlLeggiFigli(rdr, r =>
            {
                IRelInlinea e = Rel.XmlCreaInlinea(r.LocalName);
                if (e == null)
                {
                    // Elementi sconosciuti: saltati
                    r.Skip();
                    return;
                }
                e.ConvertiDaXml(r, ns_uri);
                m_inl.Add(e);
            });
        }
    }
}
