using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Titolo di un capitolo o paragrafo della relazione, con il suo livello
    /// (1 = primo livello).
    /// </summary>
    public sealed class RelETitolo : IRelElemento
    {
        private string m_tes;
        private int m_liv;

        internal RelETitolo()
        {
            m_tes = String.Empty;
            m_liv = 1;
        }

        /// <summary>
        /// Crea il titolo e lo accoda all'insieme dato.
        /// </summary>
        public RelETitolo(string testo, int livello, IRelInsElementi rl)
        {
            m_tes = testo ?? String.Empty;
            m_liv = livello;
            rl.Aggiungi(this);
        }

        /// <summary>
        /// Restituisce o imposta il testo del titolo.
        /// </summary>
        public string Testo
        {
            get { return m_tes; }
            set { m_tes = value ?? String.Empty; }
        }

        /// <summary>
        /// Restituisce o imposta il livello del titolo.
        /// </summary>
        public int Livello
        {
            get { return m_liv; }
            set { m_liv = value; }
        }

        public void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops)
        {
            Esegui(s, 0);
        }

        /// <summary>
        /// Scrive il titolo con il livello spostato di mlt (RelEInsElementi.ModLivTitoli).
        /// </summary>
        internal void Esegui(IRelScrittore s, int mlt)
        {
            s.ScriviTitolo(this, m_liv + mlt);
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelETitolo Clone()
        {
            return (RelETitolo)MemberwiseClone();
        }

        public override bool Equals(object obj)
        {
            RelETitolo cfr = obj as RelETitolo;
            if (cfr == null)
            {
                return false;
            }
            return m_tes == cfr.m_tes && m_liv == cfr.m_liv;
        }

        public override int GetHashCode()
        {
            return m_tes.GetHashCode() ^ m_liv;
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelETitolo", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("tes", ns_uri, m_tes);
            wrt.WriteAttributeString("liv", ns_uri, XmlConvert.ToString(m_liv));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelETitolo");
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "tes":
                        m_tes = rdr.Value;
                        break;
                    case "liv":
                        m_liv = XmlConvert.ToInt32(rdr.Value);
                        break;
                }
            }
            Rel.XmlLeggiFigli(rdr, r => r.Skip());
        }
    }
}
