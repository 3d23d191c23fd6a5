using System;

namespace MideVan
{
    /// <summary>
    /// Classe di un raggruppamento di dati: limiti, frequenza assoluta e relativa.
    /// </summary>
    [Serializable]
    public sealed class StatClasse
    {
        private double m_li;
        private double m_ls;
        private int m_fa;
        private double m_fr;

        public StatClasse(double li, double ls, int fa, double fr)
        {
            m_li = li;
            m_ls = ls;
            m_fa = fa;
            m_fr = fr;
        }

        public double LimiteInferiore { get { return m_li; } }

        /// <summary>
        /// Valore centrale della classe.
        /// </summary>
        public double ValoreCentrale { get { return 0.5 * (m_li + m_ls); } }

        /// <summary>
        /// Numero di dati nella classe.
        /// </summary>
        public int Frequenza { get { return m_fa; } }

        /// <summary>
        /// Frazione dei dati del campione che cade nella classe.
        /// </summary>
        public double FrequenzaRelativa { get { return m_fr; } }
    }
}
