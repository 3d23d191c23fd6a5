using System;

namespace MideVan
{
    /// <summary>
    /// Quadrilatero di quattro vertici ordinati.
    /// </summary>
    [Serializable]
    public sealed class G2dQuadrilatero
    {
        private G2dPunto[] m_v;

        public G2dQuadrilatero(G2dPunto p0, G2dPunto p1, G2dPunto p2, G2dPunto p3)
        {
            m_v = new G2dPunto[] { p0, p1, p2, p3 };
        }

        /// <summary>
        /// Vertice i-esimo (0..3).
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Vertice")]
        public G2dPunto this[int i]
        {
            get { return m_v[i]; }
            set { m_v[i] = value; }
        }

        /// <summary>
        /// Baricentro dell'area del quadrilatero.
        /// </summary>
        public G2dPunto Baricentro()
        {
            G2dPunto c = G2dPunto.Zero;
            G2d.CentroidePoli(m_v, 4, ref c);
            return c;
        }
    }
}
