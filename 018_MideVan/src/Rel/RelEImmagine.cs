using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Immagine della relazione su una riga propria, con la sua didascalia e lo
    /// stile di immagine indicato per nome (vuoto: predefinito).
    /// </summary>
    public sealed class RelEImmagine : IRelElemento
    {
        private RelImmagine m_img;
        private RelInsInlinea m_did;
        private string m_sti;

        internal RelEImmagine()
        {
            m_img = new RelImmagine();
            m_did = new RelInsInlinea();
            m_sti = String.Empty;
        }

        /// <summary>
        /// Crea l'immagine con le dimensioni date in cm (lette secondo md) e la
        /// accoda all'insieme dato.
        /// </summary>
        public RelEImmagine(string nomefile, RelImmagine.RelImgFormato f, RelStileImm.RelDimImmagine md, float bcm, float hcm, IRelInsElementi rl)
        {
            m_img = new RelImmagine(nomefile, f, new RelStileImm(md, bcm, hcm));
            m_did = new RelInsInlinea();
            m_sti = String.Empty;
            rl.Aggiungi(this);
        }

        /// <summary>
        /// Restituisce il riferimento al file di immagine.
        /// </summary>
        public RelImmagine Immagine
        {
            get { return m_img; }
        }

        /// <summary>
        /// Restituisce la didascalia.
        /// </summary>
        public RelInsInlinea Didascalia
        {
            get { return m_did; }
        }

        /// <summary>
        /// Restituisce o imposta il nome dello stile di immagine.
        /// </summary>
        public string Stile
        {
            get { return m_sti; }
            set { m_sti = value ?? String.Empty; }
        }

        /// <summary>
        /// Accoda un testo alla didascalia.
        /// </summary>
        public void DidInserisci(string testo)
        {
            m_did.Aggiungi(testo);
        }

        /// <summary>
        /// Accoda alla didascalia un testo con lo stile dato.
        /// </summary>
        public void DidInserisci(string testo, RelStileTes sti)
        {
            m_did.Aggiungi(testo, sti);
        }

        public void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops)
        {
            s.ScriviImmagine(this, opr);
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelEImmagine Clone()
        {
            RelEImmagine ret = (RelEImmagine)MemberwiseClone();
            ret.m_img = m_img.Clone();
            ret.m_did = m_did.Clone();
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelEImmagine cfr = obj as RelEImmagine;
            if (cfr == null)
            {
                return false;
            }
            return m_sti == cfr.m_sti && m_img.Equals(cfr.m_img) && m_did.Equals(cfr.m_did);
        }

        public override int GetHashCode()
        {
            return m_img.GetHashCode();
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelEImmagine", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("sti", ns_uri, m_sti);
            m_img.ConvertiInXml(wrt, ns_uri);
            m_did.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelEImmagine");
            while (rdr.MoveToNextAttribute())
            {
                if (rdr.LocalName == "sti")
                {
                    m_sti = rdr.Value;
                }
            }
            Rel.XmlLeggiFigli(rdr, r =>
            {
                if (r.LocalName == "RelImmagine")
                {
                    m_img.ConvertiDaXml(r, ns_uri);
                }
                else if (r.LocalName == "RelInsInlinea")
                {
                    m_did.ConvertiDaXml(r, ns_uri);
                }
                else
                {
                    r.Skip();
                }
            });
        }
    }
}
