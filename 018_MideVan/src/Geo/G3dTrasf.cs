using System;

namespace MideVan
{
    /// <summary>
    /// Trasformazione affine dello spazio: p' = A p + t.
    /// </summary>
    [Serializable]
    public sealed class G3dTrasf
    {
        // matrice A per righe e traslazione t
        private double[,] m_a = { { 1, 0, 0 }, { 0, 1, 0 }, { 0, 0, 1 } };
        private double[] m_t = { 0, 0, 0 };

        /// <summary>
        /// Punto trasformato.
        /// </summary>
        public G3dPunto Trasforma(G3dPunto p)
        {
            return new G3dPunto(
                m_a[0, 0] * p.x + m_a[0, 1] * p.y + m_a[0, 2] * p.z + m_t[0],
                m_a[1, 0] * p.x + m_a[1, 1] * p.y + m_a[1, 2] * p.z + m_t[1],
                m_a[2, 0] * p.x + m_a[2, 1] * p.y + m_a[2, 2] * p.z + m_t[2]);
        }
    }
}
