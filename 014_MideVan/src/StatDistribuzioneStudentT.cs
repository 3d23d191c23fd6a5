using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// La classe <c>StatDistribuzioneStudentT</c> implementa la distribuzione t di Student
    /// (o semplicemente t di Student).
    /// </summary>
    /// <remarks>
    /// <para>
    /// La funzione di densità è:
    /// <code>
    /// fT(t) = fT(t|n) = c ( (t-μ)²/(n*σ²) + 1 )^(-(n+1)/2)
    /// -inf      &lt;  t   &lt;  +inf
    /// 0         &lt;  n   &lt;  +inf
    /// </code>
    /// dove
    /// <code>
    ///         Γ((n+1)/2)
    /// c = ————————————————
    ///     sqrt(π n) σ Γ(n/2)
    /// </code>
    /// e dove n è il numero di gradi di libertà.
    /// </para>
    /// <para>
    /// Per una variabile random X con questa distribuzione si hanno le seguenti formule:
    /// <code>
    /// E[X]   = μ
    ///            n
    /// VAR[X] = ——— σ²
    ///          n - 2
    ///                  n
    /// DEV[X] = sqrt(———) σ
    ///              n - 2
    /// </code>
    /// </para>
    /// </remarks>
    [Serializable()]
    public sealed class StatDistribuzioneStudentT : IStatDistribuzione, ICloneable, IXmlConvertibile // OK
    {
        #region Utilità

        /// <summary>
        /// Calcola la funzione di densità t di Student.
        /// </summary>
        internal static double Densita(double med, double sqm, double n, double t)
        {
            double a;
            double alpha = 0.5 * (n + 1);
            // Computes the log of Γ((n+1)/2)/Γ(n/2) in log space, so large n does not overflow the
            // gamma functions.
            a = MatFunz.GammLn(alpha) - MatFunz.GammLn(0.5 * n);
            double d = (t - med) / sqm;
            // The density is exp(a − α·ln(1 + d²/n)) / (sqrt(πn)·sqm), which equals c·(1 +
            // d²/n)^(−(n+1)/2). Example: n = 1, d = 0 gives 1/(π·sqm), the Cauchy peak.
            return Math.Exp(-alpha * Math.Log(1 + (d * d) / n) + a) / (Math.Sqrt(3.1415926535897932384626433832795 * n) * sqm);
        }

        /// <summary>
        /// Calcola la funzione di distribuzione cumulativa t di Student.
        /// </summary>
        internal static double DistribuzioneCumulativa(double med, double sqm, double n, double t)
        {
            double a;
            double d = (t - med) / sqm;
            // I_x(n/2, 1/2) with x = n/(n+d²) is the two-tailed probability beyond |d|, so halving
            // it gives one tail. At d = 0, x = 1 and a = 0.5.
            a = 0.5 * MatFunz.BetaI(0.5 * n, 0.5, n / (n + d * d));
            // By symmetry about med, the upper half takes the complement of the tail.
            if (t >= med)
                return 1 - a;
            return a;
        }

        /// <summary>
        /// Calcola la funzione di distribuzione cumulativa inversa t di Student.
        /// </summary>
        internal static double DistribuzioneCumulativaInversa(double med, double sqm, double n, double p)
        {
            // Only the open interval (0,1) is accepted, since the quantile is unbounded at both
            // ends.
            if (p <= 0 || p >= 1)
                throw new Exception("bad p in Studentdist");
            // Works on the smaller tail min(p, 1−p), doubled into a two-tailed probability, and
            // inverts the same incomplete beta used at line 295.
            double a = MatFunz.InvBetaI(2 * Math.Min(p, 1 - p), 0.5 * n, 0.5);
            // Solves x = n/(n+d²) for |d| = sqrt(n(1−x)/x), then scales by sqm. The sign is chosen
            // afterwards by which side of 0.5 p lies.
            a = sqm * Math.Sqrt(n * (1 - a) / a);
            return (p >= 0.5 ? med + a : med - a);
        }

        /// <summary>
        /// Calcola la funzione di distribuzione cumulativa t di Student standard.
        /// </summary>
        public static double DistribuzioneCumulativaStandardDueCode(double n, double t)
        {
            // The two-tailed form is defined for |t|, so negative t is rejected rather than
            // mirrored.
            if (t < 0)
                throw new Exception("bad t in Studentdist");
            // Returns P(|T| ≤ t), the central probability. Example: t = 0 gives 1 − I_1 = 0.
            return 1 - MatFunz.BetaI(0.5 * n, 0.5, n / (n + t * t));
        }

        /// <summary>
        /// Calcola la funzione di distribuzione cumulativa inversa t di Student standard.
        /// </summary>
        public static double DistribuzioneCumulativaInversaStandardDueCode(double n, double p)
        {
            if (p <= 0 || p >= 1)
                throw new Exception("bad p in Studentdist");
            // The argument 1 − p is the two-tailed tail mass, so p here is the central
            // probability, which is the inverse of line 320.
            double a = MatFunz.InvBetaI(1 - p, 0.5 * n, 0.5);
            return Math.Sqrt(n * (1 - a) / a);
        }

        #endregion

        /// <summary>
        /// Crea una nuova distribuzione t di Student standard (media=0, sqm=1, g.d.l.=1).
        /// </summary>
        public StatDistribuzioneStudentT() // OK
            : this(0, 1, 1)
        { }

        /// <summary>
        /// Crea una nuova distribuzione t di Student specificando media, scarto quadratico medio
        /// (radice quadrata della varianza) e gradi di libertà.
        /// </summary>
        public StatDistribuzioneStudentT(double med, double sqm, double n) // OK
        { m_med = med; m_sqm = sqm; m_n = n; }

        /// <summary>
        /// Crea una nuova distribuzione t di Student
        /// clonando i parametri della distribuzione passata.
        /// </summary>
        public StatDistribuzioneStudentT(StatDistribuzioneStudentT s) // OK
            : this(s.m_med, s.m_sqm, s.m_n)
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
        /// Restituisce o imposta il numero di gradi di libertà della distribuzione.
        /// </summary>
        public double GradiDiLiberta { get { return m_n; } set { m_n = value; } }
        private double m_n;

        /// <summary>
        /// Valuta la funzione di densità t di Student.
        /// </summary>
        public double Densita(double t) // OK
        {
            return Densita(m_med, m_sqm, m_n, t);
        }

        /// <summary>
        /// Valuta la funzione di distribuzione cumulativa t di Student.
        /// </summary>
        public double DistribuzioneCumulativa(double t) // OK
        {
            return DistribuzioneCumulativa(m_med, m_sqm, m_n, t);
        }

        /// <summary>
        /// Valuta la funzione di distribuzione cumulativa inversa t di Student.
        /// </summary>
        public double DistribuzioneCumulativaInversa(double p) // OK
        {
            return DistribuzioneCumulativaInversa(m_med, m_sqm, m_n, p);
        }

        Object ICloneable.Clone() // OK
        {
            return this.Clone();
        }

        /// <summary>
        /// Crea una nuova distribuzione t di Student clonando la distribuzione corrente.
        /// </summary>
        public StatDistribuzioneStudentT Clone() // OK
        {
            // A shallow copy is enough because the state is only three doubles.
            return (StatDistribuzioneStudentT)this.MemberwiseClone();
        }

        /// <summary>
        /// Comparison is exact on all three doubles, including the degrees of freedom.
        /// </summary>
        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;
            if (!(obj is StatDistribuzioneStudentT))
                return false;
            StatDistribuzioneStudentT o = (StatDistribuzioneStudentT)obj;
            if (m_med != o.m_med)
                return false;
            if (m_sqm != o.m_sqm)
                return false;
            if (m_n != o.m_n)
                return false;
            return true;
        }

        public static bool operator ==(StatDistribuzioneStudentT a, StatDistribuzioneStudentT b)
        {
            // A null left operand equals only a null right operand.
            if (((object)a) == null)
                return ((object)b) == null;
            return a.Equals(b);
        }

        public static bool operator !=(StatDistribuzioneStudentT a, StatDistribuzioneStudentT b)
        { return !(a == b); }

        public void ConvertiInXml(XmlWriter wrt, String ns_uri)
        {
            wrt.WriteStartElement("StatDistribuzioneStudentT", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("med", ns_uri, XmlConvert.ToString(m_med));
            wrt.WriteAttributeString("sqm", ns_uri, XmlConvert.ToString(m_sqm));
            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(m_n));
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, String ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "StatDistribuzioneStudentT")
                throw new ErrXmlConvNomeElementoException("StatDistribuzioneStudentT", rdr.LocalName);
            // Reading fails unless versione is the first attribute and holds exactly "1.0".
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("StatDistribuzioneStudentT", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("StatDistribuzioneStudentT", rdr.Value);

            // Unknown attributes are ignored and missing ones keep the current values.
            while (rdr.MoveToNextAttribute())
            {
                String a = rdr.LocalName;
                if (a == "med")
                    m_med = XmlConvert.ToDouble(rdr.Value);
                else if (a == "sqm")
                    m_sqm = XmlConvert.ToDouble(rdr.Value);
                else if (a == "n")
                    m_n = XmlConvert.ToDouble(rdr.Value);
            }

            rdr.Skip();
        }

        public static String NomeElementoXml(String ns_prefix)
        {
            if (String.IsNullOrEmpty(ns_prefix))
                return "StatDistribuzioneStudentT";
            else
                return ns_prefix + ":StatDistribuzioneStudentT";
        }
    }
}
