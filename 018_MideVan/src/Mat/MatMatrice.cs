using System;

namespace MideVan
{
    /// <summary>
    /// Matrice di numeri reali di dimensioni NumRig x NumCol, con indici a partire da 0.
    /// </summary>
    [Serializable]
    public sealed class MatMatrice
    {
        private double[,] m_a;

        /// <summary>
        /// Crea una matrice di nr righe e nc colonne, con tutti i termini nulli.
        /// </summary>
        public MatMatrice(int nr, int nc)
        {
            m_a = new double[Math.Max(nr, 0), Math.Max(nc, 0)];
        }

        public int NumRig
        {
            get { return m_a.GetLength(0); }
        }

        public int NumCol
        {
            get { return m_a.GetLength(1); }
        }

        /// <summary>
        /// Vero se la matrice non ha termini.
        /// </summary>
        public bool Vuota
        {
            get { return m_a.Length == 0; }
        }

        /// <summary>
        /// Vero se la matrice ha tante righe quante colonne.
        /// </summary>
        public bool Quadrata()
        {
            return NumRig == NumCol;
        }

        public double this[int i, int j]
        {
            get { return m_a[i, j]; }
            set { m_a[i, j] = value; }
        }
    }
}
