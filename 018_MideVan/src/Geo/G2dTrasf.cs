using System;

namespace MideVan
{
    /// <summary>
    /// Trasformazione affine del piano: x' = a11 x + a12 y + tx, y' = a21 x + a22 y + ty.
    /// </summary>
    [Serializable]
    public sealed class G2dTrasf
    {
        private double m_a11, m_a12, m_a21, m_a22, m_tx, m_ty;

        /// <summary>
        /// Trasformazione identica.
        /// </summary>
        public G2dTrasf()
            : this(1, 0, 0, 1, 0, 0)
        {
        }

        /// <summary>
        /// Traslazione di (dx, dy).
        /// </summary>
        public G2dTrasf(double dx, double dy)
            : this(1, 0, 0, 1, dx, dy)
        {
        }

        /// <summary>
        /// Rotazione dell'angolo teta (radianti, antiorario) attorno al centro (x0, y0).
        /// </summary>
        public G2dTrasf(double teta, double x0, double y0)
        {
            double c = Math.Cos(teta);
            double s = Math.Sin(teta);
            m_a11 = c;
            m_a12 = -s;
            m_a21 = s;
            m_a22 = c;
            m_tx = x0 - c * x0 + s * y0;
            m_ty = y0 - s * x0 - c * y0;
        }

        /// <summary>
        /// Trasformazione di coefficienti dati: x' = a11 x + a12 y + tx, y' = a21 x + a22 y + ty.
        /// </summary>
        public G2dTrasf(double a11, double a12, double a21, double a22, double tx, double ty)
        {
            m_a11 = a11;
            m_a12 = a12;
            m_a21 = a21;
            m_a22 = a22;
            m_tx = tx;
            m_ty = ty;
        }

        /// <summary>
        /// Punto trasformato.
        /// </summary>
        public G2dPunto Trasforma(G2dPunto p)
        {
            return new G2dPunto(m_a11 * p.x + m_a12 * p.y + m_tx, m_a21 * p.x + m_a22 * p.y + m_ty);
        }

        /// <summary>
        /// Lunghezza trasformata: la lunghezza è moltiplicata per il fattore di scala medio
        /// della trasformazione (radice del modulo del determinante).
        /// </summary>
        public double Trasforma(double l)
        {
            return l * Math.Sqrt(Math.Abs(m_a11 * m_a22 - m_a12 * m_a21));
        }

        /// <summary>
        /// Scrive in inv la trasformazione inversa; una trasformazione singolare dà l'identità.
        /// </summary>
        public void Inversa(G2dTrasf inv)
        {
            double det = m_a11 * m_a22 - m_a12 * m_a21;
            if (Math.Abs(det) <= double.Epsilon)
            {
                inv.m_a11 = 1; inv.m_a12 = 0; inv.m_a21 = 0; inv.m_a22 = 1; inv.m_tx = 0; inv.m_ty = 0;
                return;
            }
            double a11 = m_a22 / det, a12 = -m_a12 / det, a21 = -m_a21 / det, a22 = m_a11 / det;
            double tx = m_tx, ty = m_ty;
            inv.m_a11 = a11;
            inv.m_a12 = a12;
            inv.m_a21 = a21;
            inv.m_a22 = a22;
            inv.m_tx = -(a11 * tx + a12 * ty);
            inv.m_ty = -(a21 * tx + a22 * ty);
        }
    }
}
