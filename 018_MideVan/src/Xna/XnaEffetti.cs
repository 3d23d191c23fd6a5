using System;
using System.Collections.Generic;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Effetti.

    /// <summary>
    /// Effetti di disegno di una scena: matrici mondo, vista e proiezione e l'effetto di base,
    /// impostato per colori dei vertici o per texture insieme agli stati del dispositivo.
    /// </summary>
    public sealed class XnaEffetti
    {
        private readonly GraphicsDevice m_dev;
        private readonly BasicEffect m_be;
        private readonly Dictionary<CullMode, RasterizerState> m_rs = new Dictionary<CullMode, RasterizerState>();
        private readonly Dictionary<TextureAddressMode, SamplerState> m_ss = new Dictionary<TextureAddressMode, SamplerState>();

        /// <summary>
        /// Costruttore: matrici identità.
        /// </summary>
        /// <param name="dev">Dispositivo grafico.</param>
        public XnaEffetti(GraphicsDevice dev)
        {
            m_dev = dev;
            m_be = new BasicEffect(dev);
            MatriceMondo = Matrix.Identity;
            MatriceVista = Matrix.Identity;
            MatriceProiezione = Matrix.Identity;
        }

        /// <summary>
        /// Dispositivo grafico.
        /// </summary>
        public GraphicsDevice Dispositivo
        {
            get { return m_dev; }
        }

        /// <summary>
        /// Matrice mondo dell'elemento che si sta disegnando.
        /// </summary>
        public Matrix MatriceMondo { get; set; }

        /// <summary>
        /// Matrice vista (camera).
        /// </summary>
        public Matrix MatriceVista { get; set; }

        /// <summary>
        /// Matrice proiezione.
        /// </summary>
        public Matrix MatriceProiezione { get; set; }

        /// <summary>
        /// Posizione della camera in coordinate mondo.
        /// </summary>
        public Vector3 PosizioneCamera
        {
            get { return Matrix.Invert(MatriceVista).Translation; }
        }

        /// <summary>
        /// Effetto per vertici colorati.
        /// </summary>
        /// <param name="ab">Se vero, abilita la trasparenza (alfa premoltiplicato).</param>
        /// <param name="luci">Se vero, abilita le luci (i vertici devono avere la normale).</param>
        /// <param name="cm">Facce scartate.</param>
        /// <returns>L'effetto impostato.</returns>
        public Effect EffVertexColor(bool ab, bool luci, CullMode cm)
        {
            ImpostaBase(ab, luci, cm);
            m_be.TextureEnabled = false;
            m_be.Texture = null;
            m_be.Alpha = 1.0f;
            return m_be;
        }

        /// <summary>
        /// Effetto per vertici colorati con texture.
        /// </summary>
        /// <param name="ab">Se vero, abilita la trasparenza (alfa premoltiplicato).</param>
        /// <param name="luci">Se vero, abilita le luci (i vertici devono avere la normale).</param>
        /// <param name="cm">Facce scartate.</param>
        /// <param name="t2d">Texture.</param>
        /// <param name="alfa">Opacità (1 opaco).</param>
        /// <param name="tam">Indirizzamento delle coordinate texture fuori da 0 ... 1.</param>
        /// <returns>L'effetto impostato.</returns>
        public Effect EffVertexTexture(bool ab, bool luci, CullMode cm, Texture2D t2d, float alfa, TextureAddressMode tam)
        {
            ImpostaBase(ab, luci, cm);
            m_be.TextureEnabled = true;
            m_be.Texture = t2d;
            m_be.Alpha = alfa;
            SamplerState ss;
            if (!m_ss.TryGetValue(tam, out ss))
            {
                ss = new SamplerState();
                ss.AddressU = tam;
                ss.AddressV = tam;
                m_ss.Add(tam, ss);
            }
            m_dev.SamplerStates[0] = ss;
            return m_be;
        }

        /// <summary>
        /// Matrici, colori dei vertici, luci e stati del dispositivo comuni ai due effetti.
        /// </summary>
        private void ImpostaBase(bool ab, bool luci, CullMode cm)
        {
            m_be.World = MatriceMondo;
            m_be.View = MatriceVista;
            m_be.Projection = MatriceProiezione;
            m_be.VertexColorEnabled = true;
            m_be.LightingEnabled = luci;
            m_dev.BlendState = (ab ? BlendState.AlphaBlend : BlendState.Opaque);
            RasterizerState rs;
            if (!m_rs.TryGetValue(cm, out rs))
            {
                rs = new RasterizerState();
                rs.CullMode = cm;
                m_rs.Add(cm, rs);
            }
            m_dev.RasterizerState = rs;
        }
    }
}
