using System;

namespace MideVan
{
    /// <summary>
    /// Sestetto di sollecitazioni di una sezione di un elemento tridimensionale: sforzo normale,
    /// tagli secondo Y e Z, momento torcente e momenti flettenti attorno a Y e Z.
    /// </summary>
    [Serializable]
    public sealed class SdcSestettoSol
    {
        private double m_Nx;
        private double m_Ny;
        private double m_Nz;
        private double m_Mx;
        private double m_My;
        private double m_Mz;

        public SdcSestettoSol(double norx, double nory, double norz, double momx, double momy, double momz)
        {
            m_Nx = norx;
            m_Ny = nory;
            m_Nz = norz;
            m_Mx = momx;
            m_My = momy;
            m_Mz = momz;
        }

        /// <summary>Sforzo normale (secondo X).</summary>
        public double NorX
        {
            get { return m_Nx; }
            set { m_Nx = value; }
        }
        /// <summary>Taglio secondo Y.</summary>
        public double NorY
        {
            get { return m_Ny; }
            set { m_Ny = value; }
        }
        /// <summary>Taglio secondo Z.</summary>
        public double NorZ
        {
            get { return m_Nz; }
            set { m_Nz = value; }
        }
        /// <summary>Momento torcente (attorno a X).</summary>
        public double MomX
        {
            get { return m_Mx; }
            set { m_Mx = value; }
        }
        /// <summary>Momento flettente attorno a Y.</summary>
        public double MomY
        {
            get { return m_My; }
            set { m_My = value; }
        }
        /// <summary>Momento flettente attorno a Z.</summary>
        public double MomZ
        {
            get { return m_Mz; }
            set { m_Mz = value; }
        }

        /// <summary>
        /// Esprime forze e momenti negli assi ruotati dell'angolo ang [rad] attorno a Z.
        /// </summary>
        public void RuotaK(double ang)
        {
            double c = Math.Cos(ang), s = Math.Sin(ang);
            double fx = m_Nx, fy = m_Ny, mx = m_Mx, my = m_My;
            m_Nx = fx * c + fy * s;
            m_Ny = -fx * s + fy * c;
            m_Mx = mx * c + my * s;
            m_My = -mx * s + my * c;
        }

        /// <summary>
        /// Componente della forza secondo la direzione v (il prodotto scalare con v).
        /// </summary>
        public double ComponenteForze(G3dVettore v)
        {
            return m_Nx * v.u + m_Ny * v.v + m_Nz * v.w;
        }
    }
}
