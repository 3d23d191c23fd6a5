using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Riferimento ad un file di immagine, con il suo formato e lo stile delle dimensioni.
    /// È usata in linea (nelle celle e nei paragrafi) e dentro RelEImmagine.
    /// </summary>
    public sealed class RelImmagine : IRelInlinea
    {
        /// <summary>
        /// Formato del file di immagine. I valori sono quelli che i programmi passano
        /// anche come numeri (2 per un file JPEG).
        /// </summary>
        [Serializable]
        public enum RelImgFormato
        {
            /// <summary>Windows metafile</summary>
            Wmf = 1,
            /// <summary>JPEG</summary>
            Jpeg = 2,
            /// <summary>PNG</summary>
            Png = 3
        }

        private string m_nf;
        private RelImgFormato m_fmt;
        private RelStileImm m_sti;

        internal RelImmagine()
            : this(String.Empty, RelImgFormato.Jpeg, new RelStileImm())
        {
        }

        public RelImmagine(string nomefile, RelImgFormato f)
            : this(nomefile, f, new RelStileImm())
        {
        }

        public RelImmagine(string nomefile, RelImgFormato f, RelStileImm sti)
        {
            m_nf = nomefile ?? String.Empty;
            m_fmt = f;
            m_sti = sti ?? new RelStileImm();
        }

        /// <summary>
        /// Restituisce o imposta il percorso del file di immagine.
        /// </summary>
        public string NomeFile
        {
            get { return m_nf; }
            set { m_nf = value ?? String.Empty; }
        }

        /// <summary>
        /// Restituisce o imposta il formato del file.
        /// </summary>
        public RelImgFormato Formato
        {
            get { return m_fmt; }
            set { m_fmt = value; }
        }

        /// <summary>
        /// Restituisce o imposta lo stile delle dimensioni.
        /// </summary>
        public RelStileImm Stile
        {
            get { return m_sti; }
            set { m_sti = value ?? new RelStileImm(); }
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelImmagine Clone()
        {
            RelImmagine ret = (RelImmagine)MemberwiseClone();
            ret.m_sti = m_sti.Clone();
            return ret;
        }

        public override bool Equals(object obj)
        {
            RelImmagine cfr = obj as RelImmagine;
            if (cfr == null)
            {
                return false;
            }
            return m_nf == cfr.m_nf && m_fmt == cfr.m_fmt && object.Equals(m_sti, cfr.m_sti);
        }

        public override int GetHashCode()
        {
            return m_nf.GetHashCode();
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelImmagine", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("nf", ns_uri, m_nf);
            wrt.WriteAttributeString("fmt", ns_uri, XmlConvert.ToString((int)m_fmt));
            m_sti.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            Rel.XmlControlla(rdr, "RelImmagine");
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "nf":
                        m_nf = rdr.Value;
                        break;
                    case "fmt":
                        m_fmt = (RelImgFormato)XmlConvert.ToInt32(rdr.Value);
                        break;
                }
            }
            Rel.XmlLeggiFigli(rdr, r => m_sti.ConvertiDaXml(r, ns_uri));
        }
    }
}
