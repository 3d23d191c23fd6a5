using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Insieme ordinato di elementi di contenuto; è esso stesso un elemento, così
    /// che una relazione incorporata in un'altra ne resti una parte unica, con i
    /// livelli dei suoi titoli spostati di ModLivTitoli.
    /// </summary>
    public sealed class RelEInsElementi : IRelElemento, IRelInsElementi
    {
        /// <summary>
        /// Indica se i livelli dei titoli contenuti vanno modificati.
        /// </summary>
        [Serializable]
        public enum OpzioneLivTitoli
        {
            /// <summary>I titoli mantengono il loro livello.</summary>
            Nessuna = 0,
            /// <summary>Ai livelli dei titoli si somma ModLivTitoli.</summary>
            Modifica = 1
        }

        private List<IRelElemento> m_ele;
        private OpzioneLivTitoli m_opzliv;
        private int m_modliv;

        public RelEInsElementi()
        {
            m_ele = new List<IRelElemento>();
            m_opzliv = OpzioneLivTitoli.Nessuna;
            m_modliv = 0;
        }

        /// <summary>
        /// Restituisce il numero di elementi.
        /// </summary>
        public int Numero
        {
            get { return m_ele.Count; }
        }

        /// <summary>
        /// Restituisce l'i-esimo elemento.
        /// </summary>
        public IRelElemento this[int i]
        {
            get { return m_ele[i]; }
        }

        /// <summary>
        /// Restituisce o imposta se i livelli dei titoli vanno modificati.
        /// </summary>
        public OpzioneLivTitoli OpzLivTitoli
        {
            get { return m_opzliv; }
            set { m_opzliv = value; }
        }

        /// <summary>
        /// Restituisce o imposta lo spostamento dei livelli dei titoli contenuti
        /// (usato con OpzLivTitoli = Modifica).
        /// </summary>
        public int ModLivTitoli
        {
            get { return m_modliv; }
            set { m_modliv = value; }
        }

        /// <summary>
        /// Accoda un elemento.
        /// </summary>
        public void Aggiungi(IRelElemento e)
        {
            m_ele.Add(e);
        }

        /// <summary>
        /// Elimina l'ultimo elemento.
        /// </summary>
        public void Rimuovi()
        {
            m_ele.RemoveAt(m_ele.Count - 1);
        }

        /// <summary>
        /// Elimina l'i-esimo elemento.
        /// </summary>
        public void Elimina(int i)
        {
            m_ele.RemoveAt(i);
        }

        /// <summary>
        /// Imposta lo stile di paragrafo ns su tutti i paragrafi e sul testo delle
        /// celle di tutte le tabelle, anche negli insiemi contenuti.
        /// </summary>
        public void ParApplicaStile(string ns)
        {
            foreach (IRelElemento e in m_ele)
            {
                if (e is RelEParagrafo)
                {
                    ((RelEParagrafo)e).Stile = ns;
                }
                else if (e is RelETabella)
                {
                    ((RelETabella)e).StilePar = ns;
                }
                else if (e is RelEInsElementi)
                {
                    ((RelEInsElementi)e).ParApplicaStile(ns);
                }
            }
        }

        /// <summary>
        /// Imposta lo stile di tabella ns su tutte le tabelle.
        /// </summary>
        public void TabApplicaStile(string ns)
        {
            foreach (IRelElemento e in m_ele)
            {
                if (e is RelETabella)
                {
                    ((RelETabella)e).Stile = ns;
                }
                else if (e is RelEInsElementi)
                {
                    ((RelEInsElementi)e).TabApplicaStile(ns);
                }
            }
        }

        /// <summary>
        /// Imposta lo stile di immagine ns su tutte le immagini.
        /// </summary>
        public void ImgApplicaStile(string ns)
        {
            foreach (IRelElemento e in m_ele)
            {
                if (e is RelEImmagine)
                {
                    ((RelEImmagine)e).Stile = ns;
                }
                else if (e is RelEInsElementi)
                {
                    ((RelEInsElementi)e).ImgApplicaStile(ns);
                }
            }
        }

        public void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops)
        {
            Esegui(s, opr, ops, 0);
        }

        /// <summary>
        /// Scrive gli elementi nell'ordine; mlt è lo spostamento dei livelli dei
        /// titoli che viene dagli insiemi contenitori.
        /// </summary>
        internal void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops, int mlt)
        {
            if (m_opzliv == OpzioneLivTitoli.Modifica)
            {
                mlt += m_modliv;
            }
            foreach (IRelElemento e in m_ele)
            {
                if (e is RelETitolo)
                {
                    ((RelETitolo)e).Esegui(s, mlt);
                }
                else if (e is RelEInsElementi)
                {
                    ((RelEInsElementi)e).Esegui(s, opr, ops, mlt);
                }
                else
                {
                    e.Esegui(s, opr, ops);
                }
            }
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelEInsElementi Clone()
        {
            RelEInsElementi ret = (RelEInsElementi)MemberwiseClone();
            ret.m_ele = new List<IRelElemento>();
            foreach (IRelElemento e in m_ele)
            {
                ret.m_ele.Add((IRelElemento)e.Clone());
            }
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelEInsElementi cfr = obj as RelEInsElementi;
            if (cfr == null || cfr.m_ele.Count != m_ele.Count || cfr.m_opzliv != m_opzliv || cfr.m_modliv != m_modliv)
            {
                return false;
            }
            for (int i = 0; i < m_ele.Count; i++)
            {
                if (!object.Equals(m_ele[i], cfr.m_ele[i]))
                {
                    return false;
                }
            }
            return true;
        }

        public override int GetHashCode()
        {
            return m_ele.Count;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelEInsElementi", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("opzliv", ns_uri, XmlConvert.ToString((int)m_opzliv));
            wrt.WriteAttributeString("modliv", ns_uri, XmlConvert.ToString(m_modliv));
            foreach (IRelElemento e in m_ele)
            {
                e.ConvertiInXml(wrt, ns_uri);
            }
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelEInsElementi");
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "opzliv":
                        m_opzliv = (OpzioneLivTitoli)XmlConvert.ToInt32(rdr.Value);
                        break;
                    case "modliv":
                        m_modliv = XmlConvert.ToInt32(rdr.Value);
                        break;
                }
            }
            m_ele.Clear();
            Rel.XmlLeggiFigli(rdr, r =>
            {
                IRelElemento e = Rel.XmlCreaElemento(r.LocalName);
                if (e == null)
                {
                    // Elementi sconosciuti: saltati
                    r.Skip();
                    return;
                }
                e.ConvertiDaXml(r, ns_uri);
                m_ele.Add(e);
            });
        }
    }
}
