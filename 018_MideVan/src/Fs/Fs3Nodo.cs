/*
 * Stores one node's position and its six displacement components in private fields with plain
 * get/set access, so any caller can overwrite them at any time. Nothing checks or converts the
 * values, and the constructor sets only the coordinates.
 */
using System;

namespace MideVan
{
    /// <summary>
    /// Nodo di una struttura spaziale: coordinate e spostamenti (traslazioni e rotazioni
    /// secondo X, Y e Z) calcolati dall'analisi.
    /// </summary>
    [Serializable]
    public sealed class Fs3Nodo
    {
        private G3dPunto m_c;
        /// <summary>
        /// The three translations and the three rotations below start at 0.0 and stay there until a
        /// caller assigns them, so a fresh node reads as undisplaced.
        /// </summary>
        private double m_sx;
        private double m_sy;
        private double m_sz;
        private double m_rx;
        private double m_ry;
        private double m_rz;

        public Fs3Nodo(G3dPunto c)
        {
            m_c = c;
        }

        public G3dPunto Coordinate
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

        public double SpostamentoZ
        {
            get { return m_sz; }
            set { m_sz = value; }
        }

        public double RotazioneX
        {
            get { return m_rx; }
            set { m_rx = value; }
        }

        public double RotazioneY
        {
            get { return m_ry; }
            set { m_ry = value; }
        }

        public double RotazioneZ
        {
            get { return m_rz; }
            set { m_rz = value; }
        }
    }
}
