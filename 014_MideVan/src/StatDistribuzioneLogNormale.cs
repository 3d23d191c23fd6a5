using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Funzioni di calcolo della distribuzione LogNormale
    /// </summary>
    [Serializable()]
    public sealed class StatDistribuzioneLogNormale: IStatDistribuzione, ICloneable, IXmlConvertibile
    {
        /// <summary>
        /// Densità
        /// </summary>
        internal static double Densita
        (
            double med,
            double sqm,
            double x
        )
        {
            // Log-normal values are defined only for x >= 0; at 0 the density limit is 0, handled
            // apart because Log(0) would be infinite.
            if (x < 0.0)
                throw new Exception("bad x in Lognormaldist");
            if (x == 0.0)
                return 0.0;
            // med and sqm are the mean and standard deviation of ln(x), not of x itself.
            double z = (Math.Log(x) - med) / sqm;
            // The constant is 1/sqrt(2π), the standard normal density factor; dividing by x is the
            // change of variable from ln(x).
            return (0.3989422804014327 / (sqm * x)) * Math.Exp(-0.5 * z * z);
        }

        /// <summary>
        /// Distribuzione cumulativa
        /// </summary>
        internal static double DistribuzioneCumulativa
        (
            double med,
            double sqm,
            double x
        )
        {
            if (x < 0.0)
                throw new Exception("bad x in Lognormaldist");
            if (x == 0.0)
                return 0.0;
            double z = (Math.Log(x) - med) / sqm;
            // The normal cumulative value written through erfc, with the constant being 1/sqrt(2);
            // z = 0 gives 0.5, so the median is exp(med).
            return 0.5 * MatFunz.Erfc(-0.7071067811865476 * z);
        }

        /// <summary>
        /// Inverso della distribuzione cumulativa
        /// </summary>
        internal static double DistribuzioneCumulativaInversa
        (
            double med,
            double sqm,
            double p
        )
        {
            // p must lie strictly between 0 and 1; the inverse at 0 and 1 would be 0 and infinity.
            if ((p <= 0.0) || (p >= 1.0))
                throw new Exception("bad p in Lognormaldist");
            // Inverse of the cumulative form above: the constant is sqrt(2), and p = 0.5 returns
            // exp(med).
            return Math.Exp(-1.4142135623730951 * sqm * MatFunz.InvErfc(2.0 * p) + med);
        }

        /// <summary>
        /// Valore medio della variabile (di definizione)
        /// </summary>
        private double m_med;

        public double Media
        {
            get { return m_med; }
            set { m_med = value; }
        }

        /// <summary>
        /// Scarto quadratico medio della variabile (di definizione)
        /// </summary>
        private double m_sqm;

        public double ScartoQuadraticoMedio
        {
            get { return m_sqm; }
            set { m_sqm = value; }
        }

        /// <summary>
        /// Inizializza con media 0 e scarto quadratico medio 1
        /// </summary>
        public StatDistribuzioneLogNormale()
            : this(0.0, 1.0)
        {
        }

        /// <summary>
        /// Inizializza con l'indicazione dei valori di definizione
        /// </summary>
        public StatDistribuzioneLogNormale(double med, double sqm)
            : base()
        {
            m_med = med;
            m_sqm = sqm;
        }

        /// <summary>
        /// Inizializza copiando da una distribuzione Log Normale
        /// </summary>
        public StatDistribuzioneLogNormale(StatDistribuzioneLogNormale s)
            : this(s.m_med, s.m_sqm)
        {
        }


        #region "Funzioni di calcolo"

        /// <summary>
        /// esegue il calcolo della densità in x
        /// </summary>
        public double Densita(double x)
        {
            return Densita(m_med, m_sqm, x);
        }

        /// <summary>
        /// Esegue il calcolo delle distribuzione cumulativa in x
        /// </summary>
        public double DistribuzioneCumulativa(double x)
        {
            return DistribuzioneCumulativa(m_med, m_sqm, x);
        }

        /// <summary>
        /// Esegue il calcolo dell'inverso della distribuzione cumulativa in p
        /// </summary>
        public double DistribuzioneCumulativaInversa(double p)
        {
            return DistribuzioneCumulativaInversa(m_med, m_sqm, p);
        }
        #endregion "Funzioni di calcolo"


        #region "Funzioni di gesione"

        /// <summary>
        /// duplica l'oggetto
        /// </summary>
        object ICloneable.Clone()
        {
            return this.Clone();
        }

        public StatDistribuzioneLogNormale Clone()
        {
            // Only two doubles are held, so a memberwise copy is a full independent copy.
            return (StatDistribuzioneLogNormale)this.MemberwiseClone();
        }

        /// <summary>
        /// Determina l'uguaglianza
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj is null)
                return false;
            if (!(obj is StatDistribuzioneLogNormale))
                return false;
            StatDistribuzioneLogNormale og = (StatDistribuzioneLogNormale)obj;
            if (m_med != og.m_med)
                return false;
            if (m_sqm != og.m_sqm)
                return false;
            return true;
        }

        /// <summary>
        /// Operatore di uguaglianza
        /// </summary>
        public static bool operator ==(StatDistribuzioneLogNormale a, StatDistribuzioneLogNormale b)
        {
            // A null left operand is equal only to another null.
            if (a is null)
                return b is null;
            return a.Equals(b);
        }

        /// <summary>
        /// Operatore di disuguaglianza
        /// </summary>
        public static bool operator !=(StatDistribuzioneLogNormale a, StatDistribuzioneLogNormale b)
        {
            return !(a == b);
        }
        #endregion "Funzioni di gesione"

        #region "Conversione in XML"

        /// <summary>
        /// Converte l'oggetto in un documento XML
        /// </summary>
        /// <param name="wrt">documento in cui eseguire la conversione</param>
        /// <param name="ns_uri">uri del namespace da utilizzare</param>
        public void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement(NomeElementoXml(null), ns_uri);
            // The version attribute is written first because reading requires it as the first
            // attribute.
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("med", ns_uri, XmlConvert.ToString(m_med));
            wrt.WriteAttributeString("sqm", ns_uri, XmlConvert.ToString(m_sqm));
            wrt.WriteEndElement();
        }

        /// <summary>
        /// Recupera i dati dell'oggetto da un documento XML
        /// </summary>
        /// <param name="rdr">documento da cui leggere i dati</param>
        /// <param name="ns_uri">uri del namespace da utilizzare</param>
        public void ConvertiDaXml(System.Xml.XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != System.Xml.XmlNodeType.Element || !string.Equals(rdr.LocalName, NomeElementoXml(null)))
                throw new ErrXmlConvNomeElementoException(NomeElementoXml(null), rdr.LocalName);
            // Attribute order matters: versione must come first, then the others are read in any
            // order.
            if (!rdr.MoveToFirstAttribute() || !string.Equals(rdr.LocalName, "versione"))
                throw new ErrXmlConvAttributoMancanteException(NomeElementoXml(null), "versione");
            if (!string.Equals(rdr.Value, "1.0"))
                throw new ErrXmlConvVersioneException(NomeElementoXml(null), rdr.Value);
            // Unknown attributes are ignored; missing med or sqm leave the current values
            // unchanged.
            while (rdr.MoveToNextAttribute())
            {
                var nomeatt = rdr.LocalName;
                switch (nomeatt ?? "")
                {
                    case "med":
                        {
                            m_med = XmlConvert.ToDouble(rdr.Value);
                            break;
                        }

                    case "sqm":
                        {
                            m_sqm = XmlConvert.ToDouble(rdr.Value);
                            break;
                        }
                }
            }
            // Skip moves past the whole element, also from attribute position, leaving the reader
            // on the next node.
            rdr.Skip();
        }
        #endregion

        #region "Gestione XML"

        /// <summary>
        /// Nome dell'elemento xml associato al tipo
        /// </summary>
        public static string NomeElementoXml(string ns_prefix)
        {
            if (string.IsNullOrEmpty(ns_prefix))
                return "StatDistribuzioneLogNormale";
            else
                return ns_prefix + ":" + "StatDistribuzioneLogNormale";
        }
        #endregion
    }
}
