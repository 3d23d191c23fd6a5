using System;
using System.Xml;

namespace MideVan
{

    /// <summary>
    /// Descrive alcune opzioni di stampa della relazione.
    /// </summary>
    public sealed class RelOpzRelazione : ICloneable, IXmlConvertibile
    {
        /// <summary>
        /// Defaults are images on, a limit of 10 columns not in use, and no change to the title
        /// counter.
        /// </summary>
        private bool m_insimg;
        private int m_maxncol;
        private bool m_maxncol_def;
        private int m_modlivtit;

        // ********************************************************************
        // Costruzione
        // ********************************************************************

        /// <summary>
        /// Inizializza con il valore predefinito.
        /// </summary>
        public RelOpzRelazione()
        {
            m_insimg = true;
            // MaxColTabelle only takes effect when m_maxncol_def is true, so this starting value
            // of 10 is ignored until it is turned on.
            m_maxncol = 10;
            m_maxncol_def = false;
            m_modlivtit = 0;
        }


        // ********************************************************************
        // Proprietà
        // ********************************************************************

        /// <summary>
        /// Opzioni che controllano l'inserimento delle immagini in relazione.
        /// True se l'editor deve inserire tutte le immagini nella relazione.
        /// False se deve sopprimere tutte le immagini e se deve inserire solo un
        /// breve avviso dove normalmente andrebbe inserita l'immagine.
        /// </summary>
        public bool InsImmagini
        {
            get
            {
                return m_insimg;
            }
            set
            {
                m_insimg = value;
            }
        }

        /// <summary>
        /// Proprietà di tipo int che indica il massimo numero di
        /// colonne di una tabella in una relazione.
        /// Quando l'editor inserisce delle tabelle nelle relazioni e le tabelle sono
        /// più ampie rispetto alla pagina lasciano le colonne alla larghezza che
        /// avevano fino a quando non superano il numero massimo di colonne.
        /// Se una tabella supera troppo il massimo di colonne, l'editor deve
        /// spezzare la tabella orizzontalmente in più tabelle che abbiano non più
        /// del massimo numero di colonne.
        /// </summary>
        public int MaxColTabelle
        {
            get
            {
                return m_maxncol;
            }
            set
            {
                m_maxncol = value;
                // Setting the limit also turns it on. To store a value without using it,
                // UsaMaxColTabelle must be set to false afterwards.
                m_maxncol_def = true;
            }
        }

        /// <summary>
        /// Indica se la proprietà MaxColTabelle deve essere considerata dall'editor
        /// oppure no.
        /// </summary>
        public bool UsaMaxColTabelle
        {
            get
            {
                return m_maxncol_def;
            }
            set
            {
                m_maxncol_def = value;
            }
        }

        /// <summary>
        /// Modifica ai valori del numeratore dei titoli di paragrafo
        /// durante l'esportazione del metaprogetto.
        /// Viene usato quando un metaprogetto è una parte di un altro dal quale
        /// è separato per permetterne la manipolazione come libro, e nel
        /// contempo occorre mantenere una numerazione continua di titoli
        /// di quelli di primo livello.
        /// Il valore 0 mantiene inalterato il contatore dei titoli di paragrafo,
        /// il numero positivo in ModLivTitoli diminuisce di quello numero il
        /// valore del contatore dei titoli di primo livello.
        /// Il numero negativo in ModLivTitoli aumenta di quello numero il valore
        /// del contatore dei titoli di primo livello.
        /// </summary>
        public int ModLivTitoli
        {
            get
            {
                return m_modlivtit;
            }
            set
            {
                m_modlivtit = value;
            }
        }


        // ********************************************************************
        // ICloneable
        // ********************************************************************

        object ICloneable.Clone()
        {
            return Clone();
        }

        public RelOpzRelazione Clone()
        {
            RelOpzRelazione p;
            // All the fields are value types, so MemberwiseClone gives a fully independent copy.
            p = (RelOpzRelazione)MemberwiseClone();
            return p;
        }


        // ********************************************************************
        // Object
        // ********************************************************************

        public override bool Equals(object obj)
        {
            RelOpzRelazione cfr;

            if (obj == null)
            {
                return false;
            }

            if (!(obj is RelOpzRelazione))
            {
                return false;
            }
            cfr = (RelOpzRelazione)obj;
            if (m_insimg != cfr.m_insimg)
            {
                return false;
            }
            if (m_maxncol != cfr.m_maxncol)
            {
                return false;
            }
            if (m_maxncol_def != cfr.m_maxncol_def)
            {
                return false;
            }
            if (m_modlivtit != cfr.m_modlivtit)
            {
                return false;
            }
            return true;
        }


        // ********************************************************************
        // Operatori
        // ********************************************************************

        public static bool operator ==(RelOpzRelazione a, RelOpzRelazione b)
        {
            // A null left operand is equal only to another null reference.
            if ((object)a == null)
            {
                return (object)b == null;
            }
            return a.Equals(b);
        }

        public static bool operator !=(RelOpzRelazione a, RelOpzRelazione b)
        {
            return !(a == b);
        }


        // ********************************************************************
        // IXmlConvertibile
        // ********************************************************************

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("RelOpzRelazione", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("insimg", ns_uri, XmlConvert.ToString(m_insimg));
            wrt.WriteAttributeString("maxncol", ns_uri, XmlConvert.ToString(m_maxncol));
            wrt.WriteAttributeString("maxncol_def", ns_uri, XmlConvert.ToString(m_maxncol_def));
            wrt.WriteAttributeString("modlivtit", ns_uri, XmlConvert.ToString(m_modlivtit));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            string nome;
            // Controlla che il tag dell'elemento sia quello giusto
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "RelOpzRelazione")
            {
                throw new ErrXmlConvNomeElementoException("RelOpzRelazione", rdr.LocalName);
            }

            // Controlla la versione del tracciato XML
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
            {
                throw new ErrXmlConvAttributoMancanteException("RelOpzRelazione", "versione");
            }
            if (rdr.Value != "1.0")
            {
                throw new ErrXmlConvVersioneException("RelOpzRelazione", rdr.Value);
            }

            // Scansiona gli attributi noti
            do
            {
                nome = rdr.LocalName;
                switch (nome)
                {
                    case "insimg":
                        m_insimg = XmlConvert.ToBoolean(rdr.Value);
                        break;
                    case "maxncol":
                        // A value that is not valid XML for its type makes XmlConvert throw a
                        // FormatException, and reading stops partway through.
                        m_maxncol = XmlConvert.ToInt32(rdr.Value);
                        break;
                    case "maxncol_def":
                        m_maxncol_def = XmlConvert.ToBoolean(rdr.Value);
                        break;
                    case "modlivtit":
                        m_modlivtit = XmlConvert.ToInt32(rdr.Value);
                        break;
                }
            } while (rdr.MoveToNextAttribute());

            // Skip moves the reader past the whole element, including any child content, which is
            // never read.
            rdr.Skip();
        }

    }

}
