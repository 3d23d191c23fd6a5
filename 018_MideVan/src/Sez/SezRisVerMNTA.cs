/*
 * Holds one material's result of the moment and axial-force check at allowable stresses: the
 * extreme strains and stresses plus the allowable stress, which callers fill in through the
 * setters starting from the constructor's starting values. Equality compares every field but
 * hashing uses only the name. ConvertiInXml writes a single element whose attributes begin with
 * the version. ConvertiDaXml reads that element back, requires the version as the first attribute,
 * and leaves the reader past the element.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Risultato della verifica a momento e sforzo normale alle tensioni ammissibili di un materiale
    /// della sezione: deformazioni e tensioni estreme e tensione ammissibile.
    /// </summary>
    [Serializable]
    public sealed class SezRisVerMNTA : ICloneable, IXmlConvertibile
    {
        private string m_nome;
        private double m_TensioneAmmissibile;
        private double m_DefoMinima;
        private double m_DefoMassima;
        private double m_TensioneMinima;
        private double m_TensioneMassima;

        /// <summary>
        /// Risultato vuoto del materiale di nome dato: i minimi partono da +infinito e i
        /// massimi da -infinito, così il primo valore confrontato li sostituisce.
        /// </summary>
        public SezRisVerMNTA(string nome)
        {
            m_nome = nome;
            m_TensioneAmmissibile = 0.0;
            m_DefoMinima = double.PositiveInfinity;
            m_DefoMassima = double.NegativeInfinity;
            m_TensioneMinima = double.PositiveInfinity;
            m_TensioneMassima = double.NegativeInfinity;
        }

        /// <summary>
        /// Nome del materiale.
        /// </summary>
        public string Nome
        {
            get { return m_nome; }
        }

        /// <summary>
        /// Tensione ammissibile del materiale.
        /// </summary>
        public double TensioneAmmissibile
        {
            get { return m_TensioneAmmissibile; }
            set { m_TensioneAmmissibile = value; }
        }

        /// <summary>
        /// Deformazione minima.
        /// </summary>
        public double DefoMinima
        {
            get { return m_DefoMinima; }
            set { m_DefoMinima = value; }
        }

        /// <summary>
        /// Deformazione massima.
        /// </summary>
        public double DefoMassima
        {
            get { return m_DefoMassima; }
            set { m_DefoMassima = value; }
        }

        /// <summary>
        /// Tensione minima.
        /// </summary>
        public double TensioneMinima
        {
            get { return m_TensioneMinima; }
            set { m_TensioneMinima = value; }
        }

        /// <summary>
        /// Tensione massima.
        /// </summary>
        public double TensioneMassima
        {
            get { return m_TensioneMassima; }
            set { m_TensioneMassima = value; }
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public SezRisVerMNTA Clone()
        {
            // A shallow copy is enough because the fields are doubles and a string, and strings
            // are immutable, so the clone shares no mutable state with the original.
            return (SezRisVerMNTA)MemberwiseClone();
        }

        public override bool Equals(object obj)
        {
            SezRisVerMNTA r = obj as SezRisVerMNTA;
            if (r == null)
                return false;
            // A null name is treated as empty, so a null name and an empty name compare equal.
            // Names are compared ordinally, so case and culture matter.
            return string.CompareOrdinal(m_nome ?? string.Empty, r.m_nome ?? string.Empty) == 0 &&
                m_TensioneAmmissibile == r.m_TensioneAmmissibile &&
                m_DefoMinima == r.m_DefoMinima &&
                m_DefoMassima == r.m_DefoMassima &&
                m_TensioneMinima == r.m_TensioneMinima &&
                m_TensioneMassima == r.m_TensioneMassima;
        }

        public override int GetHashCode()
        {
            // Hashing the name alone keeps GetHashCode consistent with Equals, since equal objects
            // have ordinally equal names after null is mapped to empty. Results that differ only
            // in their numbers share a hash.
            return (m_nome ?? string.Empty).GetHashCode();
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("SezRisVerMNTA", ns_uri);
            // The version must be the first attribute, because ConvertiDaXml checks it with
            // MoveToFirstAttribute before reading any other attribute.
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("nome", ns_uri, m_nome ?? string.Empty);
            wrt.WriteAttributeString("TensioneAmmissibile", ns_uri, XmlConvert.ToString(m_TensioneAmmissibile));
            wrt.WriteAttributeString("DefoMinima", ns_uri, XmlConvert.ToString(m_DefoMinima));
            wrt.WriteAttributeString("DefoMassima", ns_uri, XmlConvert.ToString(m_DefoMassima));
            wrt.WriteAttributeString("TensioneMinima", ns_uri, XmlConvert.ToString(m_TensioneMinima));
            wrt.WriteAttributeString("TensioneMassima", ns_uri, XmlConvert.ToString(m_TensioneMassima));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            // The reader must already be positioned on the start element, not on whitespace or an
            // XML declaration before it.
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "SezRisVerMNTA")
                throw new ErrXmlConvNomeElementoException("SezRisVerMNTA", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("SezRisVerMNTA", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("SezRisVerMNTA", rdr.Value);
            // Unknown attributes are ignored. An attribute that is absent leaves its field
            // unchanged, so on a newly constructed object it keeps the constructor's value: 0 for
            // the allowable stress and infinities for the extremes.
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "nome":
                        m_nome = rdr.Value;
                        break;
                    case "TensioneAmmissibile":
                        m_TensioneAmmissibile = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "DefoMinima":
                        m_DefoMinima = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "DefoMassima":
                        m_DefoMassima = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "TensioneMinima":
                        m_TensioneMinima = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "TensioneMassima":
                        m_TensioneMassima = XmlConvert.ToDouble(rdr.Value);
                        break;
                }
            }
            // MoveToElement returns the reader from the attributes to the element. Skip then moves
            // past the whole element, including any children, onto the next node.
            rdr.MoveToElement();
            rdr.Skip();
        }
    }
}
