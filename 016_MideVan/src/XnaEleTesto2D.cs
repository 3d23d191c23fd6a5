using System;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework;

namespace MideVan
{
    // Testi 2D.

    /// <summary>
    /// Elemento testo 2D XNA.
    /// </summary>
    public sealed class XnaEleTesto2D : XnaEleTesto2DBase
    {
        /// <summary>
        /// Scale passed straight to the text drawing; default 1.
        /// </summary>
        private float m_cat;
        private Color m_ct;
        private Color m_cs;

        /// <summary>
        /// Default constructor.
        /// </summary>
        public XnaEleTesto2D()
            : this(G3dPunto.Zero, String.Empty, 1.0f)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà ad eccezione di 
        /// Allineamento impostata a Centrato, ColoreTesto impostata a Black,
        /// ColoreSfondoTesto impostata a WhiteSmoke e ExtraInfoStr
        /// impostata a una stringa vuota.
        /// </summary>
        /// <param name="p">Punto di ancoraggio del testo.</param>
        /// <param name="t">Testo da scrivere.</param>
        /// <param name="cat">Scala testo.</param>
        public XnaEleTesto2D(G3dPunto p, string t, float cat)
            : this(p, t, G2d.Allineamento.Centrato, cat, Color.Black, Color.WhiteSmoke)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà ad eccezione di 
        /// Allineamento impostata a Centrato, ColoreTesto impostata a Black
        /// e ColoreSfondoTesto impostata a WhiteSmoke.
        /// </summary>
        /// <param name="p">Punto di ancoraggio del testo.</param>
        /// <param name="t">Testo da scrivere.</param>
        /// <param name="cat">Scala testo.</param>
        /// <param name="eis">Stringa di informazioni aggiuntive</param>
        public XnaEleTesto2D(G3dPunto p, string t, float cat, string eis)
            : this(p, t, G2d.Allineamento.Centrato, cat, Color.Black, Color.WhiteSmoke, eis)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà ad eccezione di 
        /// ExtraInfoStr impostata a una stringa vuota.
        /// </summary>
        /// <param name="p">Punto di ancoraggio del testo.</param>
        /// <param name="t">Testo da scrivere.</param>
        /// <param name="a">Allineamento.</param>
        /// <param name="cat">Scala testo.</param>
        /// <param name="ct">Colore testo.</param>
        /// <param name="cs">Colore sfondo testo.</param>
        public XnaEleTesto2D(G3dPunto p, string t, G2d.Allineamento a, float cat, Color ct, Color cs)
            : this(p, t, a, cat, ct, cs, String.Empty)
        {
        }

        /// <summary>
        /// Costruttore che inizializza tutte le proprietà.
        /// </summary>
        /// <param name="p">Punto di ancoraggio del testo.</param>
        /// <param name="t">Testo da scrivere.</param>
        /// <param name="a">Allineamento.</param>
        /// <param name="cat">Scala testo.</param>
        /// <param name="ct">Colore testo.</param>
        /// <param name="cs">Colore sfondo testo.</param>
        /// <param name="eis">Stringa di informazioni aggiuntive</param>
        public XnaEleTesto2D(G3dPunto p, string t, G2d.Allineamento a, float cat, Color ct, Color cs,
            string eis)
            : base(p, t, a, eis)
        {
            m_cat = cat;
            m_ct = ct;
            m_cs = cs;
        }

        /// <summary>
        /// Costruttore di copia.
        /// </summary>
        /// <param name="xe">Oggetto da copiare.</param>
        public XnaEleTesto2D(XnaEleTesto2D xe)
            : base(xe)
        {
            // All three fields are value types, so plain assignment already gives an independent
            // copy.
            m_cat = xe.m_cat;
            m_ct = xe.m_ct;
            m_cs = xe.m_cs;
        }

        /// <summary>
        /// Scala testo.
        /// </summary>
        public float ScalaTesto
        {
            get { return m_cat; }
            set { m_cat = value; }
        }

        /// <summary>
        /// Colore testo.
        /// </summary>
        public Color ColoreTesto
        {
            get { return m_ct; }
            set { m_ct = value; }
        }

        /// <summary>
        /// Colore sfondo testo.
        /// </summary>
        public Color ColoreSfondoTesto
        {
            get { return m_cs; }
            set { m_cs = value; }
        }

        /// <summary>
        /// Scala testo per il disegno.
        /// </summary>
        /// <param name="opzd">Opzioni di disegno.</param>
        /// <returns>Scala testo.</returns>
        protected override float DisegnoScalaTesto(XnaBase.OpzDisegno opzd)
        {
            // Stored values are returned without consulting opzd. This element's text size and
            // colours therefore do not follow the drawing options.
            return m_cat;
        }

        /// <summary>
        /// Colore testo per il disegno.
        /// </summary>
        /// <param name="opzd">Opzioni di disegno.</param>
        /// <returns>Colore testo.</returns>
        protected override Color DisegnoColoreTesto(XnaBase.OpzDisegno opzd)
        {
            // Text colour; Black unless given.
            return m_ct;
        }

        /// <summary>
        /// Colore sfondo testo per il disegno.
        /// </summary>
        /// <param name="opzd">Opzioni di disegno.</param>
        /// <returns>Colore sfondo testo.</returns>
        protected override Color DisegnoColoreSfondoTesto(XnaBase.OpzDisegno opzd)
        {
            // Background colour; WhiteSmoke unless given.
            return m_cs;
        }

        /// <summary>
        /// Test di uguaglianza.
        /// </summary>
        /// <param name="obj">Oggetto di confronto.</param>
        /// <returns>True se i due oggetti sono uguali, false altrimenti.</returns>
        public override bool Equals(object obj)
        {
            if (Object.ReferenceEquals(obj, null))
            {
                return false;
            }
            if (!(obj is XnaEleTesto2D))
            {
                return false;
            }
            XnaEleTesto2D xe2 = obj as XnaEleTesto2D;
            // Exact float comparison: scales differing by rounding make the elements unequal.
            if (m_cat != xe2.m_cat)
            {
                return false;
            }
            if (m_ct != xe2.m_ct)
            {
                return false;
            }
            if (m_cs != xe2.m_cs)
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
            // Scale and colours are left out of the hash, so the setters do not change it.
            // Elements equal under Equals still share the base hash.
            return base.GetHashCode();
        }
    }
}
