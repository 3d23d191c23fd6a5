using System;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Testi 2D.

    /// <summary>
    /// Base degli elementi testo 2D: un testo scritto sullo schermo nel punto in cui si proietta
    /// un punto 3D, dalla parte indicata dall'allineamento (SopraDestra: sopra e a destra del
    /// punto), su uno sfondo colorato. Scala e colori li danno le classi derivate.
    /// </summary>
    public abstract class XnaEleTesto2DBase : XnaElemento
    {
        private G3dPunto m_p;
        private string m_t;
        private G2d.Allineamento m_a;

        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="p">Punto di ancoraggio del testo.</param>
        /// <param name="t">Testo da scrivere.</param>
        /// <param name="a">Allineamento.</param>
        /// <param name="eis">Stringa di informazioni aggiuntive.</param>
        protected XnaEleTesto2DBase(G3dPunto p, string t, G2d.Allineamento a, string eis)
            : base(eis)
        {
            m_p = p;
            m_t = (Object.ReferenceEquals(t, null) ? String.Empty : t);
            m_a = a;
        }

        /// <summary>
        /// Costruttore di copia.
        /// </summary>
        /// <param name="xe">Oggetto da copiare.</param>
        protected XnaEleTesto2DBase(XnaEleTesto2DBase xe)
            : base(xe)
        {
            m_p = xe.m_p;
            m_t = xe.m_t;
            m_a = xe.m_a;
        }

        #region Metodi delle classi derivate
        /// <summary>
        /// Scala testo per il disegno.
        /// </summary>
        protected abstract float DisegnoScalaTesto(XnaBase.OpzDisegno opzd);

        /// <summary>
        /// Colore testo per il disegno.
        /// </summary>
        protected abstract Color DisegnoColoreTesto(XnaBase.OpzDisegno opzd);

        /// <summary>
        /// Colore sfondo testo per il disegno (trasparente: nessuno sfondo).
        /// </summary>
        protected abstract Color DisegnoColoreSfondoTesto(XnaBase.OpzDisegno opzd);
        #endregion

        #region XnaElemento
        /// <summary>
        /// Elemento ha limiti: il punto di ancoraggio.
        /// </summary>
        protected override bool EleHaLimiti
        {
            get { return true; }
        }

        /// <summary>
        /// Inizializzazione rappresentazione.
        /// </summary>
        protected override void EleInizializza(GraphicsDevice dev, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Creazione risorse grafiche: il testo usa quelle di XnaRisorse.
        /// </summary>
        protected override void EleCreaRisorse(GraphicsDevice dev, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Distruzione risorse grafiche.
        /// </summary>
        protected override void EleDistruggiRisorse()
        {
        }

        /// <summary>
        /// Aggiornamento elemento.
        /// </summary>
        protected override void EleAggiorna(TimeSpan tt, TimeSpan dt, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Disegna il testo (se il punto è davanti alla camera).
        /// </summary>
        protected override void EleDisegna2D(SpriteBatch sb, XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            SpriteFont font = ris.CarattereTesto;
            if (m_t.Length == 0 || Object.ReferenceEquals(font, null))
            {
                return;
            }
            Vector3 ps = sb.GraphicsDevice.Viewport.Project(XnaBase.RHPunto(m_p), eff.MatriceProiezione,
                eff.MatriceVista, Matrix.Identity);
            if (ps.Z < 0f || ps.Z > 1f)
            {
                return;
            }

            float sc = DisegnoScalaTesto(opzd);
            Vector2 dim = font.MeasureString(m_t) * sc;
            Vector2 pos = new Vector2(ps.X, ps.Y) + Spostamento(m_a, dim);

            Color cs = DisegnoColoreSfondoTesto(opzd);
            if (cs.A > 0)
            {
                sb.Draw(ris.TexturePixel, new Rectangle((int)Math.Floor(pos.X), (int)Math.Floor(pos.Y),
                    (int)Math.Ceiling(dim.X), (int)Math.Ceiling(dim.Y)), cs);
            }
            sb.DrawString(font, m_t, pos, DisegnoColoreTesto(opzd), 0f, Vector2.Zero, sc, SpriteEffects.None, 0f);
        }

        /// <summary>
        /// Disegna elemento in 3D: niente.
        /// </summary>
        protected override void EleDisegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Sfera circoscritta: il punto di ancoraggio, con raggio nullo.
        /// </summary>
        protected override BoundingSphere EleSferaCircoscritta(XnaRisorse ris)
        {
            return new BoundingSphere(XnaBase.RHPunto(m_p), 0f);
        }

        /// <summary>
        /// Clona (i dati del testo sono tutti valori o stringhe).
        /// </summary>
        /// <returns>Il clone.</returns>
        public override XnaElemento Clone()
        {
            return (XnaElemento)MemberwiseClone();
        }
        #endregion

        /// <summary>
        /// Spostamento dell'angolo in alto a sinistra del testo rispetto al punto sullo schermo
        /// (y verso il basso): il testo sta dalla parte del punto che l'allineamento indica.
        /// </summary>
        /// <param name="a">Allineamento.</param>
        /// <param name="dim">Dimensioni del testo.</param>
        /// <returns>Spostamento in pixel.</returns>
        private static Vector2 Spostamento(G2d.Allineamento a, Vector2 dim)
        {
            float dx = -dim.X * 0.5f;
            float dy = -dim.Y * 0.5f;
            switch (a.Oriz)
            {
                case G2d.AllinOriz.Sinistra:
                    dx = -dim.X;
                    break;
                case G2d.AllinOriz.Destra:
                    dx = 0f;
                    break;
            }
            switch (a.Vert)
            {
                case G2d.AllinVert.Sopra:
                    dy = -dim.Y;
                    break;
                case G2d.AllinVert.Sotto:
                    dy = 0f;
                    break;
            }
            return new Vector2(dx, dy);
        }

        /// <summary>
        /// Test di uguaglianza.
        /// </summary>
        /// <param name="obj">Oggetto di confronto.</param>
        /// <returns>True se i due oggetti sono uguali, false altrimenti.</returns>
        public override bool Equals(object obj)
        {
            XnaEleTesto2DBase xe2 = obj as XnaEleTesto2DBase;
            if (Object.ReferenceEquals(xe2, null))
            {
                return false;
            }
            if (m_p != xe2.m_p || m_t != xe2.m_t || !m_a.Equals(xe2.m_a))
            {
                return false;
            }
            return base.Equals(obj);
        }

        /// <summary>
        /// Restituisce il codice hash.
        /// </summary>
        /// <returns>Il codice hash.</returns>
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
