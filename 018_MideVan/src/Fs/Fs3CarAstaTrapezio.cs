/*
 * Holds a linearly varying distributed load along one local axis of a space bar, stored as the
 * start value q0 and the end value q1. The class can be copied, compared and written to or read
 * from XML. ConvertiInXml writes one empty element with the attributes versione, q0 and q1.
 * ConvertiDaXml requires that element name with versione as the first attribute and value 1.0. It
 * then reads q0 and q1 and leaves the reader after the element. The parameterless constructor
 * gives a zero load for the reader to fill.
 */
using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Carico distribuito trapezio lungo un asse locale di un'asta spaziale: vale q0 all'inizio dell'asta e q1 alla fine, con
    /// variazione lineare.
    /// </summary>
    [Serializable]
    public sealed class Fs3CarAstaTrapezio : ICloneable, IXmlConvertibile
    {
        private double m_q0;
        private double m_q1;

        /// <summary>
        /// Carico nullo, per la lettura da XML.
        /// </summary>
        public Fs3CarAstaTrapezio()
            : this(0.0, 0.0)
        {
        }

        public Fs3CarAstaTrapezio(double q0, double q1)
        {
            m_q0 = q0;
            m_q1 = q1;
        }

        /// <summary>
        /// Valore del carico all'inizio dell'asta.
        /// </summary>
        public double Q0
        {
            get { return m_q0; }
            set { m_q0 = value; }
        }

        /// <summary>
        /// Valore del carico alla fine dell'asta.
        /// </summary>
        public double Q1
        {
            get { return m_q1; }
            set { m_q1 = value; }
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public Fs3CarAstaTrapezio Clone()
        {
            return new Fs3CarAstaTrapezio(m_q0, m_q1);
        }

        public override bool Equals(object obj)
        {
            Fs3CarAstaTrapezio c = obj as Fs3CarAstaTrapezio;
            if (c == null)
                return false;
            // Doubles are compared exactly with no tolerance. NaN breaks self-equality, and null
            // or another type gives false.
            return m_q0 == c.m_q0 && m_q1 == c.m_q1;
        }

        public override int GetHashCode()
        {
            // XOR makes swapped values hash alike, and q0 == q1 always hashes to 0.
            return m_q0.GetHashCode() ^ m_q1.GetHashCode();
        }

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("Fs3CarAstaTrapezio", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("q0", ns_uri, XmlConvert.ToString(m_q0));
            wrt.WriteAttributeString("q1", ns_uri, XmlConvert.ToString(m_q1));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs3CarAstaTrapezio")
                throw new ErrXmlConvNomeElementoException("Fs3CarAstaTrapezio", rdr.LocalName);
            // Versione must come first. An element without attributes, or with versione in another
            // position, raises the missing-attribute error.
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("Fs3CarAstaTrapezio", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs3CarAstaTrapezio", rdr.Value);
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "q0":
                        m_q0 = XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "q1":
                        m_q1 = XmlConvert.ToDouble(rdr.Value);
                        break;
                }
            }
            // Returns to the element from its attributes so that Skip consumes it entirely.
            rdr.MoveToElement();
            rdr.Skip();
        }
    }
}
