using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Tabella della relazione: righe di celle, con lo stile di tabella e lo
    /// stile di paragrafo del testo delle celle indicati per nome (vuoti: predefiniti).
    /// </summary>
    public sealed class RelETabella : IRelElemento
    {
        private List<RelTabRiga> m_rig;
        private string m_sti;
        private string m_sti_par;

        /// <summary>
        /// Crea una tabella vuota, da accodare poi ad un insieme.
        /// </summary>
        public RelETabella()
        {
            m_rig = new List<RelTabRiga>();
            m_sti = String.Empty;
            m_sti_par = String.Empty;
        }

        /// <summary>
        /// Crea una tabella vuota e la accoda all'insieme dato.
        /// </summary>
        public RelETabella(IRelInsElementi rl)
            : this()
        {
            rl.Aggiungi(this);
        }

        /// <summary>
        /// Restituisce il numero di righe.
        /// </summary>
        public int NumeroRighe
        {
            get { return m_rig.Count; }
        }

        /// <summary>
        /// Restituisce l'i-esima riga.
        /// </summary>
        public RelTabRiga this[int i]
        {
            get { return m_rig[i]; }
        }

        /// <summary>
        /// Restituisce il numero di colonne: quello della riga che ne occupa di più.
        /// </summary>
        internal int NumeroColonne
        {
            get
            {
                int n = 0;
                foreach (RelTabRiga r in m_rig)
                {
                    int col = 0;
                    for (int c = 0; c < r.Numero; c++)
                    {
                        col += Math.Max(1, r[c].IntervalloColonne);
                    }
                    n = Math.Max(n, col);
                }
                return n;
            }
        }

        /// <summary>
        /// Restituisce o imposta il nome dello stile di tabella.
        /// </summary>
        public string Stile
        {
            get { return m_sti; }
            set { m_sti = value ?? String.Empty; }
        }

        /// <summary>
        /// Restituisce o imposta il nome dello stile di paragrafo del testo delle celle.
        /// </summary>
        public string StilePar
        {
            get { return m_sti_par; }
            set { m_sti_par = value ?? String.Empty; }
        }

        /// <summary>
        /// Accoda una riga alla tabella.
        /// </summary>
        public void Inserisci(RelTabRiga r)
        {
            m_rig.Add(r);
        }

        public void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops)
        {
            s.ScriviTabella(this, opr);
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelETabella Clone()
        {
            RelETabella ret = (RelETabella)MemberwiseClone();
            ret.m_rig = new List<RelTabRiga>();
            foreach (RelTabRiga r in m_rig)
            {
                ret.m_rig.Add(r.Clone());
            }
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelETabella cfr = obj as RelETabella;
            if (cfr == null || cfr.m_rig.Count != m_rig.Count || cfr.m_sti != m_sti || cfr.m_sti_par != m_sti_par)
            {
                return false;
            }
            for (int i = 0; i < m_rig.Count; i++)
            {
                if (!object.Equals(m_rig[i], cfr.m_rig[i]))
                {
                    return false;
                }
            }
            return true;
        }

        public override int GetHashCode()
        {
            return m_rig.Count;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelETabella", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("sti", ns_uri, m_sti);
            wrt.WriteAttributeString("sti_par", ns_uri, m_sti_par);
            foreach (RelTabRiga r in m_rig)
            {
                r.ConvertiInXml(wrt, ns_uri);
            }
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelETabella");
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "sti":
                        m_sti = rdr.Value;
                        break;
                    case "sti_par":
                        m_sti_par = rdr.Value;
                        break;
                }
            }
            m_rig.Clear();
            Rel.XmlLeggiFigli(rdr, r =>
            {
                RelTabRiga rg = new RelTabRiga();
                rg.ConvertiDaXml(r, ns_uri);
                m_rig.Add(rg);
            });
        }
    }
}
