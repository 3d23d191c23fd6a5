using System;

namespace MideVan
{
    /// <summary>
    /// Parallelepipedo con spigoli paralleli agli assi: estensione di un insieme di punti.
    /// </summary>
    [Serializable]
    public sealed class G3dRett
    {
        // vertici minimo e massimo
        private G3dPunto m_p0;
        private G3dPunto m_p1;

        public G3dRett(G3dPunto p0, G3dPunto p1)
        {
            m_p0 = new G3dPunto(Math.Min(p0.x, p1.x), Math.Min(p0.y, p1.y), Math.Min(p0.z, p1.z));
            m_p1 = new G3dPunto(Math.Max(p0.x, p1.x), Math.Max(p0.y, p1.y), Math.Max(p0.z, p1.z));
        }

        /// <summary>
        /// Estende il parallelepipedo fino a contenere il punto p.
        /// </summary>
        internal void Includi(G3dPunto p)
        {
            m_p0 = new G3dPunto(Math.Min(m_p0.x, p.x), Math.Min(m_p0.y, p.y), Math.Min(m_p0.z, p.z));
            m_p1 = new G3dPunto(Math.Max(m_p1.x, p.x), Math.Max(m_p1.y, p.y), Math.Max(m_p1.z, p.z));
        }
    }
}
