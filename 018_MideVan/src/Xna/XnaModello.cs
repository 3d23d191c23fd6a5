using System;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Modelli.

    /// <summary>
    /// Modello: maglia di triangoli colorati in coordinate MideVan (z in alto), registrata per
    /// nome in XnaRisorse.Modelli e disegnata da XnaEleModello con la sua matrice mondo.
    /// </summary>
    public sealed class XnaModello
    {
        private readonly Vector3[] m_pos;
        private readonly Color[] m_col;
        private readonly int[] m_ind;
        private VertexBuffer m_vb;
        private IndexBuffer m_ib;

        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="pos">Posizioni dei vertici.</param>
        /// <param name="col">Colori dei vertici.</param>
        /// <param name="ind">Indici dei triangoli (terne).</param>
        public XnaModello(Vector3[] pos, Color[] col, int[] ind)
        {
            m_pos = pos;
            m_col = col;
            m_ind = ind;
        }

        /// <summary>
        /// Disegna il modello con la matrice mondo già impostata in eff (i buffer sono creati al
        /// primo disegno).
        /// </summary>
        public void Disegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            if (m_ind.Length < 3)
            {
                return;
            }
            GraphicsDevice dev = eff.Dispositivo;
            if (Object.ReferenceEquals(m_vb, null))
            {
                //Normali dai triangoli
                XnaBase.VertexPositionNormalColorTexture[] vert = new XnaBase.VertexPositionNormalColorTexture[m_pos.Length];
                uint[] ind = new uint[m_ind.Length];
                for (int i = 0; i < vert.Length; i++)
                {
                    vert[i].Position = m_pos[i];
                    vert[i].Color = m_col[i];
                }
                for (int i = 0; i < ind.Length; i++) ind[i] = (uint)m_ind[i];
                XnaBase.CalcolaPerpendicolari(vert, ind);
                m_vb = new VertexBuffer(dev, XnaBase.VertexPositionNormalColorTexture.VertexDeclaration, vert.Length, BufferUsage.WriteOnly);
                m_vb.SetData(vert);
                m_ib = new IndexBuffer(dev, typeof(int), m_ind.Length, BufferUsage.WriteOnly);
                m_ib.SetData(m_ind);
            }
            Effect e = eff.EffVertexColor(false, true, CullMode.None);
            dev.SetVertexBuffer(m_vb);
            dev.Indices = m_ib;
            foreach (EffectPass p in e.CurrentTechnique.Passes)
            {
                p.Apply();
                dev.DrawIndexedPrimitives(PrimitiveType.TriangleList, 0, 0, m_pos.Length, 0, m_ind.Length / 3);
            }
        }

        /// <summary>
        /// Sfera circoscritta in coordinate del modello.
        /// </summary>
        public BoundingSphere SferaCircoscritta()
        {
            return XnaBase.CalcolaSferaCircoscrittaBubble(m_pos, true);
        }

        /// <summary>
        /// Intersezione con un raggio in coordinate mondo: il triangolo colpito più vicino
        /// all'origine del raggio.
        /// </summary>
        /// <param name="r">Raggio.</param>
        /// <param name="mat">Matrice mondo del modello.</param>
        /// <param name="pi">Punto di intersezione (Vector3.Zero se non intersecato).</param>
        /// <returns>True se intersecato, false altrimenti.</returns>
        public bool IntersecaRaggio(Ray r, Matrix mat, out Vector3 pi)
        {
            float? tmin = null;
            for (int i = 0; i + 2 < m_ind.Length; i += 3)
            {
                float? t = XnaBase.IntersecaRaggioTriangolo(r,
                    Vector3.Transform(m_pos[m_ind[i]], mat),
                    Vector3.Transform(m_pos[m_ind[i + 1]], mat),
                    Vector3.Transform(m_pos[m_ind[i + 2]], mat));
                if (t.HasValue && (!tmin.HasValue || t.Value < tmin.Value))
                {
                    tmin = t;
                }
            }
            pi = (tmin.HasValue ? r.Position + r.Direction * tmin.Value : Vector3.Zero);
            return tmin.HasValue;
        }
    }
}
