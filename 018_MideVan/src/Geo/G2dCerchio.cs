/*
 * Holds a circle as a changeable centre point and radius, and can be serialized as a whole.
 */
using System;

namespace MideVan
{
    /// <summary>
    /// Cerchio di centro c e raggio r.
    /// </summary>
    [Serializable]
    public sealed class G2dCerchio
    {
        private G2dPunto m_c;
        private double m_r;

        public G2dCerchio(G2dPunto c, double r)
        {
            m_c = c;
            // A radius of -2.5 is stored as 2.5, and the Raggio setter applies the same rule.
            m_r = Math.Abs(r);
        }

        public G2dPunto Centro
        {
            get { return m_c; }
            set { m_c = value; }
        }

        public double Raggio
        {
            get { return m_r; }
            set { m_r = Math.Abs(value); }
        }
    }
}
