using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// La classe <c>StatIndiciForma</c> contiene indici di forma statistici.
    /// </summary>
    public sealed class StatIndiciForma : ICloneable, IXmlConvertibile // OK
    {
        /// <summary>
        /// Crea un nuovo contenitore di indici statistici di forma.
        /// </summary>
        public StatIndiciForma() // OK
        {
            // All indices start at 0, which is also the value Calcola leaves when the sample has
            // no spread.
            m_a = 0;
            m_g1 = 0;
            m_beta = 0;
        }

        /// <summary>
        /// Crea un nuovo contenitore di indici statistici di forma
        /// clonando i contenuti del contenitore passato.
        /// </summary>
        public StatIndiciForma(StatIndiciForma o) // OK
        {
            m_a = o.m_a;
            m_g1 = o.m_g1;
            m_beta = o.m_beta;
        }

        /// <summary>
        /// Restituisce l'indice di asimmetria normalizzato.
        /// </summary>
        public Double IndiceAsimmetriaNormalizzato { get { return m_a; } internal set { m_a = value; } }
        private double m_a;
        /// <summary>
        /// Restituisce ll'indice di asimmetria di Fisher.
        /// </summary>
        public Double IndiceAsimmetriaFisher { get { return m_g1; } internal set { m_g1 = value; } }
        private double m_g1;
        /// <summary>
        /// Restituisce l'indice di curtosi di Pearson.
        /// </summary>
        public Double IndiceCurtosiPearson { get { return m_beta; } internal set { m_beta = value; } }
        private double m_beta;

        #region Necessario

        Object ICloneable.Clone() // OK
        {
            return this.Clone();
        }

        /// <summary>
        /// Crea un nuovo insieme di indici di forma clonando l'insieme corrente.
        /// </summary>
        public StatIndiciForma Clone() // OK
        {
            // A shallow copy is enough because the state is only three doubles.
            return (StatIndiciForma)this.MemberwiseClone();
        }

        /// <summary>
        /// Comparison is exact on all three indices, with no tolerance.
        /// </summary>
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;
            if (!(obj is StatIndiciForma))
                return false;
            StatIndiciForma o = (StatIndiciForma)obj;
            if (m_a != o.m_a)
                return false;
            if (m_g1 != o.m_g1)
                return false;
            if (m_beta != o.m_beta)
                return false;
            return true;
        }

        public static bool operator ==(StatIndiciForma a, StatIndiciForma b)
        {
            // A null left operand equals only a null right operand.
            if (((object)a) == null)
                return ((object)b) == null;
            return a.Equals(b);
        }

        public static bool operator !=(StatIndiciForma a, StatIndiciForma b)
        { return !(a == b); }

        public void ConvertiInXml(XmlWriter wrt, String ns_uri)
        {
            wrt.WriteStartElement("StatIndiciForma", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            // The short attribute names a, g1 and beta must match those read back in
            // ConvertiDaXml.
            wrt.WriteAttributeString("a", ns_uri, XmlConvert.ToString(m_a));
            wrt.WriteAttributeString("g1", ns_uri, XmlConvert.ToString(m_g1));
            wrt.WriteAttributeString("beta", ns_uri, XmlConvert.ToString(m_beta));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, String ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "StatIndiciForma")
                throw new ErrXmlConvNomeElementoException("StatIndiciForma", rdr.LocalName);
            // Reading fails unless versione is the first attribute and holds exactly "1.0".
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("StatIndiciForma", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("StatIndiciForma", rdr.Value);
            // Unknown attributes are ignored and missing ones keep the values already held.
            while (rdr.MoveToNextAttribute())
            {
                String a = rdr.LocalName;
                if (a == "a")
                    m_a = XmlConvert.ToDouble(rdr.Value);
                else if (a == "g1")
                    m_g1 = XmlConvert.ToDouble(rdr.Value);
                else if (a == "beta")
                    m_beta = XmlConvert.ToDouble(rdr.Value);
            }
            // Skip leaves the reader after this element, where StatIndici expects the next
            // sibling.
            rdr.Skip();
        }

        public static String NomeElementoXml(String ns_prefix)
        {
            if (String.IsNullOrEmpty(ns_prefix))
                return "StatIndiciForma";
            else
                return ns_prefix + ":StatIndiciForma";
        }

        #endregion
    }
}
