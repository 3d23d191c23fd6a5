using System;

namespace MideVan
{
    /// <summary>
    /// Deformazione piana di una sezione: eps(x, y) = e0 + cx·y + cy·x, con e0 la
    /// deformazione nell'origine e cx, cy le curvature attorno agli assi X e Y.
    /// </summary>
    [Serializable]
    public sealed class SdcDefoPiana
    {
        private double m_e0;
        private double m_cx;
        private double m_cy;

        /// <summary>
        /// Deformazione nulla.
        /// </summary>
        public SdcDefoPiana()
            : this(0.0, 0.0, 0.0)
        {
        }

        public SdcDefoPiana(double e0, double cx, double cy)
        {
            m_e0 = e0;
            m_cx = cx;
            m_cy = cy;
        }

        /// <summary>
        /// Deformazione nel punto (x, y) della sezione.
        /// </summary>
        public double Defo(double x, double y)
        {
            return m_e0 + m_cx * y + m_cy * x;
        }
    }
}
