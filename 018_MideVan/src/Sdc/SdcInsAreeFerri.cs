using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Insieme delle barre di armatura longitudinale di una sezione: area e posizione di
    /// ciascuna.
    /// </summary>
    [Serializable]
    public sealed class SdcInsAreeFerri
    {
        /// <summary>
        /// Barra (o gruppo di barre) di area Area nel punto (X, Y) della sezione.
        /// </summary>
        [Serializable]
        public struct AreaFerro
        {
            private double m_a;
            private double m_x;
            private double m_y;

            public AreaFerro(double area, double x, double y)
            {
                m_a = area;
                m_x = x;
                m_y = y;
            }

            public double Area { get { return m_a; } }
            public double X { get { return m_x; } }
            public double Y { get { return m_y; } }
        }

        private List<AreaFerro> m_af = new List<AreaFerro>();

        public int Numero
        {
            get { return m_af.Count; }
        }

        public AreaFerro this[int i]
        {
            get { return m_af[i]; }
        }

        /// <summary>
        /// Aggiunge una barra di area data nel punto (x, y).
        /// </summary>
        public void Aggiungi(double area, double x, double y)
        {
            m_af.Add(new AreaFerro(area, x, y));
        }
    }
}
