// Stand-in for XNA 4 (Microsoft.Xna.Framework), written for this project: bounding sphere, ray and rectangle compute for real.
using System;

namespace Microsoft.Xna.Framework
{
    /// <summary>Sfera di delimitazione.</summary>
    public struct BoundingSphere
    {
        public Vector3 Center;
        public float Radius;

        public BoundingSphere(Vector3 center, float radius)
        {
            Center = center;
            Radius = radius;
        }

        /// <summary>
        /// Sfera trasformata: il centro segue la matrice, il raggio la massima scala degli assi.
        /// </summary>
        public BoundingSphere Transform(Matrix m)
        {
            float s1 = m.M11 * m.M11 + m.M12 * m.M12 + m.M13 * m.M13;
            float s2 = m.M21 * m.M21 + m.M22 * m.M22 + m.M23 * m.M23;
            float s3 = m.M31 * m.M31 + m.M32 * m.M32 + m.M33 * m.M33;
            float s = (float)Math.Sqrt(Math.Max(s1, Math.Max(s2, s3)));
            return new BoundingSphere(Vector3.Transform(Center, m), Radius * s);
        }

        /// <summary>Sfera minima che contiene le due sfere.</summary>
        public static BoundingSphere CreateMerged(BoundingSphere a, BoundingSphere b)
        {
            Vector3 ab = b.Center - a.Center;
            float d = ab.Length();
            if (d + b.Radius <= a.Radius)
            {
                return a;
            }
            if (d + a.Radius <= b.Radius)
            {
                return b;
            }
            float r = (d + a.Radius + b.Radius) * 0.5f;
            return new BoundingSphere(a.Center + ab * ((r - a.Radius) / d), r);
        }
    }

    /// <summary>Raggio (semiretta) da un punto lungo una direzione.</summary>
    public struct Ray
    {
        public Vector3 Position;
        public Vector3 Direction;

        public Ray(Vector3 position, Vector3 direction)
        {
            Position = position;
            Direction = direction;
        }

        /// <summary>
        /// Parametro t (in unità di Direction) del primo punto della sfera lungo il raggio;
        /// 0 se l'origine è dentro la sfera, null se il raggio non la incontra.
        /// </summary>
        public float? Intersects(BoundingSphere s)
        {
            Vector3 oc = Position - s.Center;
            float c = oc.LengthSquared() - s.Radius * s.Radius;
            if (c <= 0f)
            {
                return 0f;
            }
            float a = Direction.LengthSquared();
            if (a == 0f)
            {
                return null;
            }
            float b = Vector3.Dot(Direction, oc);
            float disc = b * b - a * c;
            if (disc < 0f)
            {
                return null;
            }
            float t = (-b - (float)Math.Sqrt(disc)) / a;
            if (t < 0f)
            {
                return null;
            }
            return t;
        }
    }

    /// <summary>Rettangolo intero in coordinate schermo.</summary>
    public struct Rectangle
    {
        public int X;
        public int Y;
        public int Width;
        public int Height;

        public Rectangle(int x, int y, int width, int height)
        {
            X = x;
            Y = y;
            Width = width;
            Height = height;
        }
    }
}
