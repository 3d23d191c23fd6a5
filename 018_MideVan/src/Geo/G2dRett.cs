using System;

namespace MideVan
{
    /// <summary>
    /// Rettangolo con lati paralleli agli assi: estensione di un insieme di punti.
    /// </summary>
    [Serializable]
    public sealed class G2dRett
    {
        // vertici inferiore sinistro e superiore destro
        private G2dPunto m_p0;
        private G2dPunto m_p1;

        /// <summary>
        /// Rettangolo che contiene i due punti opposti p0 e p1.
        /// </summary>
        public G2dRett(G2dPunto p0, G2dPunto p1)
        {
            m_p0 = new G2dPunto(Math.Min(p0.x, p1.x), Math.Min(p0.y, p1.y));
            m_p1 = new G2dPunto(Math.Max(p0.x, p1.x), Math.Max(p0.y, p1.y));
        }

        /// <summary>
        /// Vertice inferiore sinistro.
        /// </summary>
        public G2dPunto p0
        {
            get { return m_p0; }
        }

        /// <summary>
        /// Vertice superiore destro.
        /// </summary>
        public G2dPunto p1
        {
            get { return m_p1; }
        }

        /// <summary>
        /// Larghezza in x.
        /// </summary>
        public double Base
        {
            get { return m_p1.x - m_p0.x; }
        }

        /// <summary>
        /// Altezza in y.
        /// </summary>
        public double Altezza
        {
            get { return m_p1.y - m_p0.y; }
        }

        /// <summary>
        /// Estende il rettangolo fino a contenere il punto p.
        /// </summary>
        internal void Includi(G2dPunto p)
        {
            m_p0 = new G2dPunto(Math.Min(m_p0.x, p.x), Math.Min(m_p0.y, p.y));
            m_p1 = new G2dPunto(Math.Max(m_p1.x, p.x), Math.Max(m_p1.y, p.y));
        }

        /// <summary>
        /// Trasforma il rettangolo: diventa il rettangolo che contiene i quattro vertici trasformati.
        /// </summary>
        public void Trasforma(G2dTrasf t)
        {
            G2dPunto a = t.Trasforma(m_p0);
            G2dPunto b = t.Trasforma(new G2dPunto(m_p1.x, m_p0.y));
            G2dPunto c = t.Trasforma(m_p1);
            G2dPunto d = t.Trasforma(new G2dPunto(m_p0.x, m_p1.y));
            m_p0 = a;
            m_p1 = a;
            Includi(b);
            Includi(c);
            Includi(d);
        }
    }
}
