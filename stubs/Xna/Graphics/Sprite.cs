// Stand-in for XNA 4 (Microsoft.Xna.Framework.Graphics), written for this project: the sprite batch draws nothing; the font measures text for real.
using System;

namespace Microsoft.Xna.Framework.Graphics
{
    /// <summary>
    /// Carattere a passo fisso: ogni carattere è largo CharacterWidth pixel, ogni riga alta
    /// LineSpacing pixel.
    /// </summary>
    public class SpriteFont
    {
        public SpriteFont(float characterWidth, int lineSpacing)
        {
            CharacterWidth = characterWidth;
            LineSpacing = lineSpacing;
        }

        public float CharacterWidth { get; private set; }
        public int LineSpacing { get; private set; }

        /// <summary>Dimensioni in pixel del testo (righe separate da '\n').</summary>
        public Vector2 MeasureString(string text)
        {
            if (String.IsNullOrEmpty(text))
            {
                return Vector2.Zero;
            }
            string[] righe = text.Replace("\r", String.Empty).Split('\n');
            int lmax = 0;
            foreach (string r in righe)
            {
                lmax = Math.Max(lmax, r.Length);
            }
            return new Vector2(lmax * CharacterWidth, righe.Length * LineSpacing);
        }
    }

    /// <summary>Disegno 2D di sprite e testi: accetta le chiamate e non disegna.</summary>
    public class SpriteBatch
    {
        public SpriteBatch(GraphicsDevice graphicsDevice)
        {
            if (graphicsDevice == null)
            {
                throw new ArgumentNullException("graphicsDevice");
            }
            GraphicsDevice = graphicsDevice;
        }

        public GraphicsDevice GraphicsDevice { get; private set; }

        bool m_iniziato;

        /// <summary>Inizio di un gruppo di disegni 2D.</summary>
        public void Begin()
        {
            if (m_iniziato)
            {
                throw new InvalidOperationException("Begin chiamato due volte senza End.");
            }
            m_iniziato = true;
        }

        /// <summary>Fine del gruppo di disegni 2D.</summary>
        public void End()
        {
            if (!m_iniziato)
            {
                throw new InvalidOperationException("End chiamato senza Begin.");
            }
            m_iniziato = false;
        }

        public void Draw(Texture2D texture, Rectangle destinationRectangle, Color color)
        {
            if (texture == null)
            {
                throw new ArgumentNullException("texture");
            }
        }

        public void DrawString(SpriteFont spriteFont, string text, Vector2 position, Color color, float rotation,
            Vector2 origin, float scale, SpriteEffects effects, float layerDepth)
        {
            if (spriteFont == null)
            {
                throw new ArgumentNullException("spriteFont");
            }
        }
    }
}
