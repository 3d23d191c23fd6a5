using System;
using System.Xml;

namespace MideVan
{

    /// <summary>
    /// Descrive alcune opzioni di stampa della relazione.
    /// </summary>
    public sealed class RelOpzScrittore : ICloneable, IXmlConvertibile
    {
        private bool m_inspub;
        private string m_tespub;
        private bool m_cresom;

        // ********************************************************************
        // Costruzione
        // ********************************************************************

        /// <summary>
        /// Inizializza con il valore predefinito.
        /// </summary>
        public RelOpzScrittore()
        {
            m_inspub = false;
            // The text starts empty rather than null, so ConvertiInXml can write it as an
            // attribute right away.
            m_tespub = "";
            m_cresom = false;
        }


        // ********************************************************************
        // Proprietà
        // ********************************************************************

        /// <summary>
        /// True a normalmente e se può, False solo in casi particolari (esempio:
        /// relazione già pronta contenente le eventuali informazioni sulla
        /// proprietà della relazione, da usare in altro relazioni o come
        /// prefissi / suffissi sezioni o raggruppamenti)
        /// </summary>
        public bool InsPubblicita
        {
            get
            {
                return m_inspub;
            }
            set
            {
                m_inspub = value;
            }
        }

        /// <summary>
        /// Il testo della pubblicità.
        /// Normalmente viene inserito il testo di autorizzazione all'utilizzo del
        /// programma, è comunque anche possibile inserire un testo diverso.
        /// </summary>
        public string Pubblicita
        {
            get
            {
                return m_tespub;
            }
            set
            {
                m_tespub = value;
            }
        }

        /// <summary>
        /// Richiede, qualora il formato lo preveda, di inserire un sommario
        /// automatico alla fine della relazione.
        /// </summary>
        public bool CreaSommario
        {
            get
            {
                return m_cresom;
            }
            set
            {
                m_cresom = value;
            }
        }


        // ********************************************************************
        // ICloneable
        // ********************************************************************

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelOpzScrittore Clone()
        {
            // The only reference field is a string, and strings are immutable, so a shallow copy
            // is enough.
            return (RelOpzScrittore)MemberwiseClone();
        }


        // ********************************************************************
        // Object
        // ********************************************************************

        public override bool Equals(object obj)
        {
            RelOpzScrittore cfr;

            if (obj == null)
            {
                return false;
            }

            if (!(obj is RelOpzScrittore))
            {
                return false;
            }
            cfr = (RelOpzScrittore)obj;
            if (m_inspub != cfr.m_inspub)
            {
                return false;
            }
            // Null and empty text count as equal here.
            if ((m_tespub ?? "") != (cfr.m_tespub ?? ""))
            {
                return false;
            }
            if (m_cresom != cfr.m_cresom)
            {
                return false;
            }
            return true;
        }


        // ********************************************************************
        // Operatori
        // ********************************************************************

        public static bool operator ==(RelOpzScrittore a, RelOpzScrittore b)
        {
            // A null left operand is equal only to a null right operand.
            if ((object)a == null)
            {
                return (object)b == null;
            }
            return a.Equals(b);
        }

        public static bool operator !=(RelOpzScrittore a, RelOpzScrittore b)
        {
            return !(a == b);
        }


        // ********************************************************************
        // IXmlConvertibile
        // ********************************************************************

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelOpzScrittore", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("inspub", ns_uri, XmlConvert.ToString(m_inspub));
            wrt.WriteAttributeString("tespub", ns_uri, m_tespub);
            wrt.WriteAttributeString("cresom", ns_uri, XmlConvert.ToString(m_cresom));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            string nome;
            // Controlla che il tag dell'elemento sia quello giusto
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "RelOpzScrittore")
            {
                throw new ErrXmlConvNomeElementoException("RelOpzScrittore", rdr.LocalName);
            }

            // Controlla la versione del tracciato XML
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
            {
                throw new ErrXmlConvAttributoMancanteException("RelOpzScrittore", "versione");
            }
            if (rdr.Value != "1.0")
            {
                throw new ErrXmlConvVersioneException("RelOpzScrittore", rdr.Value);
            }

            // Scansiona gli attributi noti
            do
            {
                nome = rdr.LocalName;
                switch (nome)
                {
                    case "inspub":
                        m_inspub = XmlConvert.ToBoolean(rdr.Value);
                        break;
                    case "tespub":
                        m_tespub = rdr.Value;
                        break;
                    case "cresom":
                        m_cresom = XmlConvert.ToBoolean(rdr.Value);
                        break;
                }
            } while (rdr.MoveToNextAttribute());

            rdr.Skip();
        }

    }

}
