using System;

namespace MideVan
{
    /// <summary>
    /// Nodo di una struttura piana: coordinate e spostamenti (traslazioni in X e Y, rotazione
    /// attorno a Z) calcolati dall'analisi.
    /// </summary>
    [Serializable]
    public sealed class Fs2Nodo
    {
        private G2dPunto m_c;
        private double m_sx;
        private double m_sy;
        private double m_rz;

        public Fs2Nodo(G2dPunto c)
        {
            m_c = c;
        }

        public G2dPunto Coordinate
        {
            get { return m_c; }
            set { m_c = value; }
        }

        public double SpostamentoX
        {
            get { return m_sx; }
            set { m_sx = value; }
        }

        public double SpostamentoY
        {
            get { return m_sy; }
            set { m_sy = value; }
        }

        public double RotazioneZ
        {
            get { return m_rz; }
            set { m_rz = value; }
        }
    }
}
