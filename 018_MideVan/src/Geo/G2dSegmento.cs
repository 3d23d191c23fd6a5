/*
 * Holds a plane segment as two endpoints, p0 and p1, both readable and replaceable through
 * properties. The second constructor builds both endpoints from four coordinates.
 */
using System;

namespace MideVan
{
    /// <summary>
    /// Segmento di estremi p0 e p1.
    /// </summary>
    [Serializable]
    public sealed class G2dSegmento
    {
        /// <summary>
        /// Nothing checks that the endpoints differ, so a zero-length segment can be stored.
        /// </summary>
        private G2dPunto m_p0;
        private G2dPunto m_p1;

        public G2dSegmento(G2dPunto p0, G2dPunto p1)
        {
            m_p0 = p0;
            m_p1 = p1;
        }

        public G2dSegmento(double x0, double y0, double x1, double y1)
            : this(new G2dPunto(x0, y0), new G2dPunto(x1, y1))
        {
        }

        public G2dPunto p0
        {
            get { return m_p0; }
            set { m_p0 = value; }
        }

        public G2dPunto p1
        {
            get { return m_p1; }
            set { m_p1 = value; }
        }
    }
}
