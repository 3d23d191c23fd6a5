// Stand-in for XNA 4 (Microsoft.Xna.Framework), written for this project: an RGBA colour of four bytes.
using System;

namespace Microsoft.Xna.Framework
{
    /// <summary>Colore RGBA a 8 bit per canale.</summary>
    public struct Color : IEquatable<Color>
    {
        byte m_r, m_g, m_b, m_a;

        public Color(int r, int g, int b, int a)
        {
            m_r = Byte(r);
            m_g = Byte(g);
            m_b = Byte(b);
            m_a = Byte(a);
        }

        /// <summary>Colore da componenti in virgola mobile tra 0 e 1.</summary>
        public Color(Vector4 v)
            : this(Scala(v.X), Scala(v.Y), Scala(v.Z), Scala(v.W))
        {
        }

        static byte Byte(int v) { return (byte)(v < 0 ? 0 : (v > 255 ? 255 : v)); }
        static int Scala(float f) { return (int)Math.Round(f * 255f); }

        public byte R { get { return m_r; } set { m_r = value; } }
        public byte G { get { return m_g; } set { m_g = value; } }
        public byte B { get { return m_b; } set { m_b = value; } }
        public byte A { get { return m_a; } set { m_a = value; } }

        public Vector4 ToVector4()
        {
            return new Vector4(m_r / 255f, m_g / 255f, m_b / 255f, m_a / 255f);
        }

        /// <summary>Colore con alfa premoltiplicato da un colore con alfa non premoltiplicato.</summary>
        public static Color FromNonPremultiplied(Vector4 v)
        {
            return new Color(new Vector4(v.X * v.W, v.Y * v.W, v.Z * v.W, v.W));
        }

        /// <summary>Interpolazione lineare tra due colori (a per t = 0, b per t = 1).</summary>
        public static Color Lerp(Color a, Color b, float t)
        {
            return new Color(a.m_r + (int)Math.Round((b.m_r - a.m_r) * t),
                             a.m_g + (int)Math.Round((b.m_g - a.m_g) * t),
                             a.m_b + (int)Math.Round((b.m_b - a.m_b) * t),
                             a.m_a + (int)Math.Round((b.m_a - a.m_a) * t));
        }

        public static Color Black { get { return new Color(0, 0, 0, 255); } }
        public static Color White { get { return new Color(255, 255, 255, 255); } }
        public static Color WhiteSmoke { get { return new Color(245, 245, 245, 255); } }
        public static Color CornflowerBlue { get { return new Color(100, 149, 237, 255); } }

        public static bool operator ==(Color a, Color b)
        {
            return a.m_r == b.m_r && a.m_g == b.m_g && a.m_b == b.m_b && a.m_a == b.m_a;
        }

        public static bool operator !=(Color a, Color b) { return !(a == b); }

        public bool Equals(Color other) { return this == other; }
        public override bool Equals(object obj) { return obj is Color && this == (Color)obj; }
        public override int GetHashCode() { return (m_r << 24) | (m_g << 16) | (m_b << 8) | m_a; }
    }
}
