using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// La classe <c>StatDistribuzioneNormale</c> implementa la distribuzione normale (o di Gauss).
    /// </summary>
    /// <remarks>
    /// <para>
    /// La funzione di densità è:
    /// <code>
    ///                 1                 1  ⎛ x - μ ⎞²
    /// f(x|μ,σ) = ————————— exp( - —— ⎜—————⎟  )
    ///            σ*sqrt(2π)            2  ⎝   σ  ⎠
    /// </code>
    /// equivalente a
    /// <code>
    ///             1  ⎛ x - μ ⎞
    /// f(x|μ,σ) = ——— φ⎜—————⎟
    ///             σ  ⎝   σ  ⎠
    /// </code>
    /// dove
    /// <code>
    ///             1      2
    /// φ(x) =———— e(- x ∕2)
    ///        sqrt(2π)
    /// </code>
    /// è la densità normale standard.
    /// </para>
    /// <para>
    /// Per una variabile random X con questa distribuzione si hanno le seguenti formule:
    /// <code>
    /// E[X]   = μ
    /// VAR[X] = σ²
    /// DEV[X] = σ
    /// </code>
    /// </para>
    /// </remarks>
    [Serializable()]
    public sealed class StatDistribuzioneNormale : IStatDistribuzione, ICloneable, IXmlConvertibile
    {
        #region Utilità

        /// <summary>
        /// Calcola la funzione di densità normale.
        /// </summary>
        internal static double Densita(double med, double sqm, double x) // OK
        {
            // The density is φ(d)/sqm with d the standardised distance; the constant is
            // 1/sqrt(2π). A zero sqm gives a division by zero and an infinite or NaN result, as no
            // check is made.
            double d = (x - med) / sqm;
            return (0.39894228040143267793994605993438186847585863116492724 / sqm) * Math.Exp(-0.5 * d * d);
        }

        /// <summary>
        /// Calcola la funzione di distribuzione cumulativa normale.
        /// </summary>
        internal static double DistribuzioneCumulativa(double med, double sqm, double x) // OK
        {
            double d = (x - med) / sqm;
            // Uses Φ(d) = ½·erfc(−d/√2); the constant is 1/√2. Going through erfc of the negated
            // argument keeps precision in the left tail, where 1 − something would lose it.
            // Example: d = 0 gives 0.5·erfc(0) = 0.5.
            return 0.5 * MatFunz.Erfc(-0.70710678118654752440084436210485 * d);
        }

        /// <summary>
        /// Calcola la funzione di distribuzione cumulativa inversa normale.
        /// </summary>
        internal static double DistribuzioneCumulativaInversa(double med, double sqm, double p) // OK
        {
            // The quantile is unbounded at 0 and 1, so only the open interval (0,1) is accepted.
            if (p <= 0 || p >= 1)
                throw new Exception("bad p in Normaldist");
            // Inverts the relation at line 64: d = −√2·erfc⁻¹(2p), then scaled by sqm and shifted
            // by med. Example: p = 0.5 gives erfc⁻¹(1) = 0, so the result is med.
            return (-1.4142135623730950488016887242097 * sqm) * MatFunz.InvErfc(2 * p) + med;
        }

        /// <summary>
        /// Calcola la funzione di distribuzione cumulativa normale standard.
        /// </summary>
        public static double DistribuzioneCumulativaStandard(double z)
        {
            // Same as an instance built with media 0 and sqm 1, without allocating one.
            return DistribuzioneCumulativa(0, 1, z);
        }

        /// <summary>
        /// Calcola la funzione di distribuzione cumulativa inversa normale standard.
        /// </summary>
        public static double DistribuzioneCumulativaInversaStandard(double p)
        {
            return DistribuzioneCumulativaInversa(0, 1, p);
        }

        #endregion

        /// <summary>
        /// Crea una nuova distribuzione normale standard (media=0, varianza=1).
        /// </summary>
        public StatDistribuzioneNormale() // OK
            : this(0, 1)
        { }

        /// <summary>
        /// Crea una nuova distribuzione normale specificando la media ed il
        /// scarto quadratico medio (radice quadrata della varianza).
        /// </summary>
        public StatDistribuzioneNormale(double med, double sqm) // OK
        { m_med = med; m_sqm = sqm; }

        /// <summary>
        /// Crea una nuova distribuzione normale clonando i parametri
        /// della distribuzione passata.
        /// </summary>
        public StatDistribuzioneNormale(StatDistribuzioneNormale s) // OK
            : this(s.m_med, s.m_sqm)
        { }

        /// <summary>
        /// Restituisce o imposta la media della distribuzione.
        /// </summary>
        public double Media { get { return m_med; } set { m_med = value; } }
        private double m_med;
        /// <summary>
        /// Restituisce o imposta lo scarto quadratico medio della distribuzione.
        /// </summary>
        /// <remarks>
        /// Lo scarto quadratico medio è la radice quadrata della varianza.
        /// </remarks>
        public double ScartoQuadraticoMedio { get { return m_sqm; } set { m_sqm = value; } }
        private double m_sqm;

        /// <summary>
        /// Valuta la funzione di densità normale.
        /// </summary>
        public double Densita(double x) // OK
        {
            return Densita(m_med, m_sqm, x);
        }

        /// <summary>
        /// Valuta la funzione di distribuzione cumulativa normale.
        /// </summary>
        public double DistribuzioneCumulativa(double x) // OK
        {
            return DistribuzioneCumulativa(m_med, m_sqm, x);
        }

        /// <summary>
        /// Valuta la funzione di distribuzione cumulativa inversa normale.
        /// </summary>
        public double DistribuzioneCumulativaInversa(double p) // OK
        {
            return DistribuzioneCumulativaInversa(m_med, m_sqm, p);
        }

        Object ICloneable.Clone() // OK
        {
            return this.Clone();
        }

        /// <summary>
        /// Crea una nuova distribuzione normale clonando la distribuzione corrente.
        /// </summary>
        public StatDistribuzioneNormale Clone() // OK
        {
            // A shallow copy is enough because the state is only two doubles.
            return (StatDistribuzioneNormale)this.MemberwiseClone();
        }

        /// <summary>
        /// Comparison is exact on the doubles, with no tolerance; two distributions computed by
        /// different paths may differ in the last bit and compare unequal.
        /// </summary>
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;
            if (!(obj is StatDistribuzioneNormale))
                return false;
            StatDistribuzioneNormale o = (StatDistribuzioneNormale)obj;
            if (m_med != o.m_med)
                return false;
            if (m_sqm != o.m_sqm)
                return false;
            return true;
        }

        public static bool operator ==(StatDistribuzioneNormale a, StatDistribuzioneNormale b)
        {
            // A null left operand is equal only to a null right operand.
            if (((object)a) == null)
                return ((object)b) == null;
            return a.Equals(b);
        }

        public static bool operator !=(StatDistribuzioneNormale a, StatDistribuzioneNormale b)
        { return !(a == b); }

        public void ConvertiInXml(XmlWriter wrt, String ns_uri)
        {
            wrt.WriteStartElement("StatDistribuzioneNormale", ns_uri);
            // The version attribute must be written first, since the reader requires it as the
            // first attribute.
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("med", ns_uri, XmlConvert.ToString(m_med));
            wrt.WriteAttributeString("sqm", ns_uri, XmlConvert.ToString(m_sqm));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, String ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "StatDistribuzioneNormale")
                throw new ErrXmlConvNomeElementoException("StatDistribuzioneNormale", rdr.LocalName);
            // Reading fails unless versione is the very first attribute and holds exactly "1.0".
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("StatDistribuzioneNormale", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("StatDistribuzioneNormale", rdr.Value);

            // Unknown attributes are ignored and missing ones leave the current field values
            // unchanged.
            while (rdr.MoveToNextAttribute())
            {
                String a = rdr.LocalName;
                if (a == "med")
                    m_med = XmlConvert.ToDouble(rdr.Value);
                else if (a == "sqm")
                    m_sqm = XmlConvert.ToDouble(rdr.Value);
            }

            // Skip moves past the whole element, leaving the reader on the node that follows it.
            rdr.Skip();
        }

        /// <summary>
        /// Builds the qualified name with an optional prefix; a null or empty prefix gives the bare
        /// local name.
        /// </summary>
        public static String NomeElementoXml(String ns_prefix)
        {
            if (String.IsNullOrEmpty(ns_prefix))
                return "StatDistribuzioneNormale";
            else
                return ns_prefix + ":StatDistribuzioneNormale";
        }
    }
}
