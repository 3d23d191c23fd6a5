/*
 * Holds one material's result from the limit-state check for moment and normal force: optional
 * strain limits in tension and compression, each with its own flag, and the extreme strains and
 * stresses found. Properties are plain get/set, so callers update the extremes and limits
 * themselves. Clone makes a member-by-member copy, Equals compares the name and every field
 * exactly, and the hash depends on the name alone. ConvertiInXml writes a single element with one
 * attribute per field, and ConvertiDaXml reads that element back; the reader must already be on
 * the element, with "versione" as its first attribute.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Risultato della verifica a momento e sforzo normale agli stati limite di un materiale della
    /// sezione: deformazioni e tensioni estreme e deformazioni limite.
    /// </summary>
    [Serializable]
    public sealed class SezRisVerMNSLU : ICloneable, IXmlConvertibile
    {
        private string m_nome;
        /// <summary>
        /// Each limit value and its Ha flag are separate fields, and nothing here keeps them in
        /// step: setting a limit does not set the flag.
        /// </summary>
        private double m_DefoLimPositiva;
        private bool m_HaDefoLimPositiva;
        private double m_DefoLimNegativa;
        private bool m_HaDefoLimNegativa;
        private double m_DefoMinima;
        private double m_DefoMassima;
        private double m_TensioneMinima;
        private double m_TensioneMassima;

        /// <summary>
        /// Risultato vuoto del materiale di nome dato: i minimi partono da +infinito e i
        /// massimi da -infinito, così il primo valore confrontato li sostituisce.
        /// </summary>
        public SezRisVerMNSLU(string nome)
        {
            m_nome = nome;
            m_DefoLimPositiva = double.PositiveInfinity;
            m_HaDefoLimPositiva = false;
            m_DefoLimNegativa = double.NegativeInfinity;
            m_HaDefoLimNegativa = false;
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
        /// Deformazione limite di trazione.
        /// </summary>
        public double DefoLimPositiva
        {
            get { return m_DefoLimPositiva; }
            set { m_DefoLimPositiva = value; }
        }

        /// <summary>
        /// Vero se c'è un limite di trazione.
        /// </summary>
        public bool HaDefoLimPositiva
        {
            get { return m_HaDefoLimPositiva; }
            set { m_HaDefoLimPositiva = value; }
        }

        /// <summary>
        /// Deformazione limite di compressione.
        /// </summary>
        public double DefoLimNegativa
        {
            get { return m_DefoLimNegativa; }
            set { m_DefoLimNegativa = value; }
        }

        /// <summary>
        /// Vero se c'è un limite di compressione.
        /// </summary>
        public bool HaDefoLimNegativa
        {
            get { return m_HaDefoLimNegativa; }
            set { m_HaDefoLimNegativa = value; }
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

        public SezRisVerMNSLU Clone()
        {
            // All fields but the name are value types, so the copy is independent except for the
            // name string, which both objects share.
            return (SezRisVerMNSLU)MemberwiseClone();
        }

        public override bool Equals(object obj)
        {
            SezRisVerMNSLU r = obj as SezRisVerMNSLU;
            if (r == null)
                return false;
            // A null name counts as empty, so null and "" match. Doubles are compared with ==, so
            // infinities equal each other, but a NaN in any field makes the object unequal even to
            // itself.
            return string.CompareOrdinal(m_nome ?? string.Empty, r.m_nome ?? string.Empty) == 0 &&
                m_DefoLimPositiva == r.m_DefoLimPositiva &&
                m_HaDefoLimPositiva == r.m_HaDefoLimPositiva &&
                m_DefoLimNegativa == r.m_DefoLimNegativa &&
                m_HaDefoLimNegativa == r.m_HaDefoLimNegativa &&
                m_DefoMinima == r.m_DefoMinima &&
                m_DefoMassima == r.m_DefoMassima &&
                m_TensioneMinima == r.m_TensioneMinima &&
                m_TensioneMassima == r.m_TensioneMassima;
        }

        public override int GetHashCode()
        {
            // Uses the same null-to-empty rule as Equals, so objects that are equal always share a
            // name and get the same hash.
            return (m_nome ?? string.Empty).GetHashCode();
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("SezRisVerMNSLU", ns_uri);
            // Written first because ConvertiDaXml requires "versione" as the first attribute.
            // Every attribute is qualified with ns_uri.
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("nome", ns_uri, m_nome ?? string.Empty);
            // XmlConvert writes infinities as INF and -INF and reads them back, so the infinite
            // starting values of an empty result survive a write and read.
            wrt.WriteAttributeString("DefoLimPositiva", ns_uri, XmlConvert.ToString(m_DefoLimPositiva));
            wrt.WriteAttributeString("HaDefoLimPositiva", ns_uri, XmlConvert.ToString(m_HaDefoLimPositiva));
            wrt.WriteAttributeString("DefoLimNegativa", ns_uri, XmlConvert.ToString(m_DefoLimNegativa));
            wrt.WriteAttributeString("HaDefoLimNegativa", ns_uri, XmlConvert.ToString(m_HaDefoLimNegativa));
            wrt.WriteAttributeString("DefoMinima", ns_uri, XmlConvert.ToString(m_DefoMinima));
            wrt.WriteAttributeString("DefoMassima", ns_uri, XmlConvert.ToString(m_DefoMassima));
            wrt.WriteAttributeString("TensioneMinima", ns_uri, XmlConvert.ToString(m_TensioneMinima));
            wrt.WriteAttributeString("TensioneMassima", ns_uri, XmlConvert.ToString(m_TensioneMassima));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            // Only the local name is checked, not the namespace; any other node type or name
            // throws.
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "SezRisVerMNSLU")
                throw new ErrXmlConvNomeElementoException("SezRisVerMNSLU", rdr.LocalName);
            // The version must be the very first attribute: a document with "versione" later in
            // the list is rejected even though it is present.
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("SezRisVerMNSLU", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("SezRisVerMNSLU", rdr.Value);
            // Attributes are matched by local name in any order after the version. Unknown ones
            // are skipped, and a missing one leaves its field unchanged, so reading into a new
            // object keeps the constructor's starting values.
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "nome":
                        m_nome = rdr.Value;
                        break;
                    case "DefoLimPositiva":
                        // A malformed number or boolean makes XmlConvert throw a FormatException,
                        // after the fields read before it have already been overwritten.
                        m_DefoLimPositiva = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "HaDefoLimPositiva":
                        m_HaDefoLimPositiva = XmlConvert.ToBoolean(rdr.Value);
                        break;
                    case "DefoLimNegativa":
                        m_DefoLimNegativa = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "HaDefoLimNegativa":
                        m_HaDefoLimNegativa = XmlConvert.ToBoolean(rdr.Value);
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
            // Returns from the attributes to the element, then Skip moves past the element and any
            // children, leaving the reader on the following node for the caller.
            rdr.MoveToElement();
            rdr.Skip();
        }
    }
}
