using System;

namespace MideVan
{
    /// <summary>
    /// Vettore di numeri reali di dimensione Numero, con indici a partire da 0.
    /// </summary>
    [Serializable]
    public sealed class MatVettore
    {
        private double[] m_v;

        /// <summary>
        /// Crea un vettore di n termini nulli.
        /// </summary>
        public MatVettore(int n)
        {
            m_v = new double[Math.Max(n, 0)];
        }

        public int Numero
        {
            get { return m_v.Length; }
        }

        public double this[int i]
        {
            get { return m_v[i]; }
            set { m_v[i] = value; }
        }

        /// <summary>
        /// Termine i del vettore.
        /// </summary>
        public double Ele(int i)
        {
            return m_v[i];
        }
    }
}
