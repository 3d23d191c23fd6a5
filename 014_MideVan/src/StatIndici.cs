using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// La classe <c>StatIndici</c> implementa una analisi statistica di base sul
    /// campione di valori passati in ingresso.
    /// </summary>
    /// <remarks>
    /// Le statistiche eseguite sono:
    /// <list type="number">
    /// <item> <description>indici di posizione</description> </item>
    /// <item> <description>indici di variabilità</description> </item>
    /// <item> <description>indici di forma</description> </item>
    /// </list>
    /// <para>
    /// Gli indici di posizione sono :
    /// <list type="bullet">
    /// <item> <description>minimo</description> </item>
    /// <item> <description>massimo</description> </item>
    /// <item> <description>media aritmetica</description> </item>
    /// <item> <description>media geometrica</description> </item>
    /// <item> <description>mediana</description> </item>
    /// <item> <description>moda</description> </item>
    /// </list>
    /// </para>
    /// <para>
    /// Gli indici di variabilità sono :
    /// <list type="bullet">
    /// <item> <description>devianza</description> </item>
    /// <item> <description>varianza campionaria</description> </item>
    /// <item> <description>varianza campionaria non polarizzata</description> </item>
    /// <item> <description>scarto quadratico medio campionario</description> </item>
    /// <item> <description>scarto quadratico medio campionario non polarizzato</description> </item>
    /// <item> <description>coefficiente di variazione</description> </item>
    /// <item> <description>scostamento semplice dalla media aritmetica</description> </item>
    /// <item> <description>scostamento semplice dalla mediana</description> </item>
    /// </list>
    /// </para>
    /// <para>
    /// Gli indici di forma sono :
    /// <list type="bullet">
    /// <item> <description>indice di asimmetria normalizzato</description> </item>
    /// <item> <description>indice di asimmetria di Fisher</description> </item>
    /// <item> <description>indice di curtosi di Pearson</description> </item>
    /// </list>
    /// </para>
    /// </remarks>
    public sealed class StatIndici : ICloneable, IXmlConvertibile
    {
        #region Analisi

        /// <summary>
        /// Crea un nuovo contenitore di indici statistici.
        /// </summary>
        public StatIndici() // OK
        {
            // Starts from an empty sample so that Numerosita, Clone and the XML methods never meet
            // a null array.
            m_aov = new double[0];
            m_pos = new StatIndiciPosizione();
            m_var = new StatIndiciVariabilita();
            m_for = new StatIndiciForma();
        }

        /// <summary>
        /// Crea un nuovo contenitore di indici statistici clonando i
        /// contenuti del contenitore passato.
        /// </summary>
        public StatIndici(StatIndici o) // OK
        {
            // The sample itself is not copied, only the indices, so the new object has Numerosita
            // 0. Clone, in contrast, copies the sample too.
            m_aov = new double[0];
            m_pos = new StatIndiciPosizione(o.m_pos);
            m_var = new StatIndiciVariabilita(o.m_var);
            m_for = new StatIndiciForma(o.m_for);
        }

        /// <summary>
        /// Restituisce il numero di elementi del campione statistico.
        /// </summary>
        public int Numerosita { get { return m_aov.Length; } }

        /// <summary>
        /// Restituisce il campione ordinato.
        /// </summary>
        public IList<Double> CampioneOrdinato { get { return m_aov; } }
        private double[] m_aov;

        /// <summary>
        /// Restituisce gli indici di posizione.
        /// </summary>
        public StatIndiciPosizione IndiciPosizione { get { return m_pos; } }
        private StatIndiciPosizione m_pos;
        /// <summary>
        /// Restituisce gli indici di variabilità.
        /// </summary>
        public StatIndiciVariabilita IndiciVariabilita { get { return m_var; } }
        private StatIndiciVariabilita m_var;
        /// <summary>
        /// Restituisce gli indici di forma.
        /// </summary>
        public StatIndiciForma IndiciForma { get { return m_for; } }
        private StatIndiciForma m_for;

        /// <summary>
        /// Esegue l'analisi statistica utilizzando il metodo
        /// passato come parametro <c>f</c>.
        /// </summary>
        /// <remarks>
        /// <para>
        /// Indici e parametri restituiti in output vengono resettati
        /// all'inizio dell'analisi.
        /// </para>
        /// </remarks>
        /// <param name="f">
        /// Procedura di generazione del campione unidimensionale.
        /// </param>
        /// <param name="i0">
        /// Indice di inizio del campionamento.
        /// </param>
        /// <param name="i1">
        /// Indice di fine del campionamento compreso.
        /// </param>
        public void Calcola(Func<Int32, Double> f, Int32 i0, Int32 i1) // OK
        {
            // checked makes an i0/i1 span that overflows Int32 throw instead of wrapping into a
            // bogus count.
            Int32 n = checked(i1 - i0 + 1);
            // On an empty range the indices are reset but m_aov keeps the previous sample, so
            // Numerosita and the percentiles still reflect the old data.
            if (n <= 0)
            {
                m_pos = new StatIndiciPosizione();
                m_var = new StatIndiciVariabilita();
                m_for = new StatIndiciForma();
                return;
            }
            // The sample is sorted in place, so Minimo and Massimo are the first and last
            // elements, and the median and percentiles may assume sorted input.
            m_aov = Stat.CreaArray(f, i0, i1);
            Array.Sort(m_aov);
            m_pos.Minimo = m_aov[0];
            m_pos.Massimo = m_aov[n - 1];
            m_pos.MediaAritmetica = m_aov[0];
            // The geometric mean is taken as a running sum of logarithms, with the sign kept
            // apart. Zeros or negatives in the sample make it zero or NaN.
            Double sgn = m_aov[0] < 0 ? -1.0 : 1.0;
            m_pos.MediaGeometrica = Math.Log(Math.Abs(m_aov[0]));
            for (Int32 i = 1; i < n; i += 1)
            {
                m_pos.MediaAritmetica += m_aov[i];
                m_pos.MediaGeometrica += Math.Log(Math.Abs(m_aov[i]));
                if (m_aov[i] < 0)
                    sgn = -sgn;
            }
            m_pos.MediaAritmetica /= n;
            m_pos.MediaGeometrica = Math.Exp(m_pos.MediaGeometrica / n);
            if (m_pos.MediaGeometrica != 0)
                m_pos.MediaGeometrica *= Math.Pow(sgn, 1.0 / (Double)n);
            m_pos.Mediana = Stat.CalcolaMediana(m_aov, 0, n - 1);
            if (n == 1)
            {
                m_pos.Moda = m_aov[0];
            }
            else
            {
                // The mode is computed from f directly, not from the sorted array.
                m_pos.Moda = Stat.CalcolaModa(f, i0, i1);
            }
            m_var.Devianza = 0;
            for (Int32 i = 0; i < n; i += 1)
            {
                Double d = m_aov[i] - m_pos.MediaAritmetica;
                m_var.Devianza += d * d;
            }
            // VarianzaN divides by n. VarianzaN1 divides by n−1 and is defined as 0 for a single
            // value to avoid dividing by zero.
            m_var.VarianzaN = m_var.Devianza / n;
            if (n > 1)
                m_var.VarianzaN1 = m_var.Devianza / (n - 1);
            else
                m_var.VarianzaN1 = 0;
            m_var.ScartoQuadraticoMedioN = Math.Sqrt(m_var.VarianzaN);
            m_var.ScartoQuadraticoMedioN1 = Math.Sqrt(m_var.VarianzaN1);
            m_var.ScostamentoSempliceDallaMedia = 0;
            m_var.ScostamentoSempliceDallaMediana = 0;
            for (Int32 i = 0; i < n; i += 1)
            {
                Double d = Math.Abs(m_aov[i] - m_pos.MediaAritmetica);
                m_var.ScostamentoSempliceDallaMedia += d;
                d = Math.Abs(m_aov[i] - m_pos.Mediana);
                m_var.ScostamentoSempliceDallaMediana += d;
            }
            m_var.ScostamentoSempliceDallaMedia /= n;
            m_var.ScostamentoSempliceDallaMediana /= n;
            m_var.CoefficienteDiVariazione = 0;
            // The coefficient is a percentage of |mean| and stays 0 when the mean is 0. Example:
            // sqm 2 and mean −10 give 20.
            if (m_pos.MediaAritmetica != 0)
            {
                m_var.CoefficienteDiVariazione = 100.0 * m_var.ScartoQuadraticoMedioN / Math.Abs(m_pos.MediaAritmetica);
            }
            m_for.IndiceAsimmetriaNormalizzato = 0;
            // A constant sample has zero spread, so the shape indices stay 0 instead of dividing
            // by zero.
            if (m_var.ScartoQuadraticoMedioN > 0)
            {
                m_for.IndiceAsimmetriaNormalizzato = (m_pos.MediaAritmetica - m_pos.Mediana) / m_var.ScartoQuadraticoMedioN;
            }
            m_for.IndiceAsimmetriaFisher = 0;
            m_for.IndiceCurtosiPearson = 0;
            if (m_var.ScartoQuadraticoMedioN > 0)
            {
                for (Int32 i = 0; i < n; i += 1)
                {
                    // These are the third and fourth standardised moments using the population
                    // sqm. A normal sample gives a kurtosis near 3, not 0.
                    Double d = (m_aov[i] - m_pos.MediaAritmetica) / m_var.ScartoQuadraticoMedioN;
                    m_for.IndiceAsimmetriaFisher += d * d * d;
                    m_for.IndiceCurtosiPearson += d * d * d * d;
                }
                m_for.IndiceAsimmetriaFisher /= n;
                m_for.IndiceCurtosiPearson /= n;
            }
        }

        /// <summary>
        /// Raggruppa i dati utilizzando l'ampiezza delle classi specificata.
        /// </summary>
        /// <seealso cref="MideVan.Stat.Raggruppa(System.Collections.Generic.IList{System.Double},System.Double,System.Boolean)"/>
        public StatClasse[] Raggruppa(Double ac, Boolean ecv) // OK
        {
            return Stat.Raggruppa(m_aov, ac, ecv);
        }

        /// <summary>
        /// Raggruppa i dati utilizzando il range con i limiti, il numero delle classi, specificati.
        /// </summary>
        /// <seealso cref="MideVan.Stat.Raggruppa(System.Collections.Generic.IList{System.Double},System.Double,System.Double,System.Int32)"/>
        public StatClasse[] Raggruppa(Double xmin, Double xmax, Int32 ncl) // OK
        {
            return Stat.Raggruppa(m_aov, xmin, xmax, ncl);
        }

        /// <summary>
        /// Calcola il percentile <c>p</c>.
        /// </summary>
        /// <remarks>
        /// <para>
        /// Il parametro <c>p</c> deve essere compreso nell'intervallo [0.00,1.00].
        /// </para>
        /// <para>
        /// Il percentile 0,25 è il primo quartile; il percentile 0,75 è il terzo
        /// quartile; il percentile 0.50 è la mediana.
        /// </para>
        /// </remarks>
        public Double CalcolaPercentile(Double p) // OK
        {
            // Relies on m_aov already being sorted by Calcola. An empty sample passes the range
            // 0..−1.
            return Stat.CalcolaPercentile(m_aov, p, 0, m_aov.Length - 1);
        }

        /// <summary>
        /// Crea un campione con gli elementi standardizzati.
        /// </summary>
        /// <remarks>
        /// Utilizza la media aritmetica e lo scarto quadratico medio normalizzati trovati
        /// in questa analisi.
        /// </remarks>
        public Double[] Standardizza(Func<Int32, Double> f, Int32 i0, Int32 i1) // OK
        {
            Double[] aov = Stat.CreaArray(f, i0, i1);
            // Uses the mean and sqm of the last analysis, not of the new sample. With a zero sqm
            // the results are infinite or NaN.
            for (Int32 i = 0, n = aov.Length; i < n; i += 1)
            {
                Double d = aov[i] - m_pos.MediaAritmetica;
                aov[i] = d / m_var.ScartoQuadraticoMedioN;
            }
            return aov;
        }

        #endregion

        #region Necessario

        Object ICloneable.Clone() // OK
        {
            return this.Clone();
        }

        /// <summary>
        /// Crea una nuova analisi clonando l'analisi corrente.
        /// </summary>
        public StatIndici Clone() // OK
        {
            StatIndici o = (StatIndici)this.MemberwiseClone();
            // Allocates a new array of the same length, so the clone does not share the sample
            // with the original.
            o.m_aov = new double[m_aov.Length - 1 + 1];
            for (Int32 i = 0, n = m_aov.Length - 1; i <= n; i += 1)
                o.m_aov[i] = m_aov[i];
            o.m_pos = m_pos.Clone();
            o.m_var = m_var.Clone();
            o.m_for = m_for.Clone();
            return o;
        }

        public override bool Equals(Object obj)
        {
            if (obj == null)
                return false;
            if (!(obj is StatIndici))
                return false;
            StatIndici o = (StatIndici)obj;
            if (m_aov.Length != o.m_aov.Length)
                return false;
            for (Int32 i = 0, n = m_aov.Length - 1; i <= n; i += 1)
            {
                if (m_aov[i] != o.m_aov[i])
                    return false;
            }
            // Object.Equals handles null and then defers to the overridden Equals of each
            // sub-object.
            if (!Object.Equals(m_pos, o.m_pos))
                return false;
            if (!Object.Equals(m_var, o.m_var))
                return false;
            if (!Object.Equals(m_for, o.m_for))
                return false;
            return true;
        }

        public static bool operator ==(StatIndici a, StatIndici b)
        {
            if (((object)a) == null)
                return ((object)b) == null;
            return a.Equals(b);
        }

        public static bool operator !=(StatIndici a, StatIndici b)
        { return !(a == b); }

        public void ConvertiInXml(XmlWriter wrt, String ns_uri)
        {
            wrt.WriteStartElement("StatIndici", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            // The child order (array, position, spread, shape) must match the reading order in
            // ConvertiDaXml.
            XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_aov);
            m_pos.ConvertiInXml(wrt, ns_uri);
            m_var.ConvertiInXml(wrt, ns_uri);
            m_for.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, String ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "StatIndici")
                throw new ErrXmlConvNomeElementoException("StatIndici", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("StatIndici", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("StatIndici", rdr.Value);

            // Returns from the attributes to the element so that Depth and Read work on its
            // children.
            rdr.MoveToElement();
            Int32 dep = rdr.Depth;
            // An element with no children leaves the current values untouched and returns without
            // error.
            if (!rdr.Read() || rdr.Depth <= dep)
                return;
            // Skips whitespace, comments and other non-element nodes up to the next child element.
            while (rdr.NodeType != XmlNodeType.Element)
            {
                if (!rdr.Read() || rdr.Depth <= dep)
                    return;
            }

            // Parte comune
            m_aov = XmlConv.XmlArrayDoubleLeggi(rdr,ns_uri);

            while (rdr.NodeType != XmlNodeType.Element)
            {
                if (!rdr.Read() || rdr.Depth <= dep)
                    return;
            }
            m_pos.ConvertiDaXml(rdr, ns_uri);

            while (rdr.NodeType != XmlNodeType.Element)
            {
                if (!rdr.Read() || rdr.Depth <= dep)
                    return;
            }
            m_var.ConvertiDaXml(rdr, ns_uri);

            while (rdr.NodeType != XmlNodeType.Element)
            {
                if (!rdr.Read() || rdr.Depth <= dep)
                    return;
            }
            m_for.ConvertiDaXml(rdr, ns_uri);

            // Moves the reader past the closing tag of this element, using the starting depth.
            XmlConv.XmlEsciDaElemento(rdr, dep);
        }

        public static String NomeElementoXml(String ns_prefix)
        {
            if (String.IsNullOrEmpty(ns_prefix))
                return "StatIndici";
            else
                return ns_prefix + ":StatIndici";
        }
        #endregion
    }
}
