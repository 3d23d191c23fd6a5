// Stand-in for XNA 4 (Microsoft.Xna.Framework), written for this project: the 4x4 matrix computes for real.
using System;

namespace Microsoft.Xna.Framework
{
    /// <summary>
    /// Matrice 4x4 per vettori riga (v' = v * M): la traslazione sta nella quarta riga.
    /// </summary>
    public struct Matrix : IEquatable<Matrix>
    {
        public float M11, M12, M13, M14;
        public float M21, M22, M23, M24;
        public float M31, M32, M33, M34;
        public float M41, M42, M43, M44;

        public Matrix(float m11, float m12, float m13, float m14,
                      float m21, float m22, float m23, float m24,
                      float m31, float m32, float m33, float m34,
                      float m41, float m42, float m43, float m44)
        {
            M11 = m11; M12 = m12; M13 = m13; M14 = m14;
            M21 = m21; M22 = m22; M23 = m23; M24 = m24;
            M31 = m31; M32 = m32; M33 = m33; M34 = m34;
            M41 = m41; M42 = m42; M43 = m43; M44 = m44;
        }

        public static Matrix Identity
        {
            get { return new Matrix(1f, 0f, 0f, 0f, 0f, 1f, 0f, 0f, 0f, 0f, 1f, 0f, 0f, 0f, 0f, 1f); }
        }

        /// <summary>Traslazione (quarta riga).</summary>
        public Vector3 Translation
        {
            // Read-only here; XNA's Translation can also be set, writing M41 to M43.
            get { return new Vector3(M41, M42, M43); }
        }

        float[] Valori()
        {
            return new float[] { M11, M12, M13, M14, M21, M22, M23, M24, M31, M32, M33, M34, M41, M42, M43, M44 };
        }

        static Matrix DaValori(float[] v)
        {
            return new Matrix(v[0], v[1], v[2], v[3], v[4], v[5], v[6], v[7],
                              v[8], v[9], v[10], v[11], v[12], v[13], v[14], v[15]);
        }

        public static Matrix operator *(Matrix a, Matrix b)
        {
            float[] va = a.Valori();
            float[] vb = b.Valori();
            float[] r = new float[16];
            for (int i = 0; i < 4; i++)
            {
                for (int j = 0; j < 4; j++)
                {
                    float s = 0f;
                    for (int k = 0; k < 4; k++)
                    {
                        s += va[i * 4 + k] * vb[k * 4 + j];
                    }
                    r[i * 4 + j] = s;
                }
            }
            return DaValori(r);
        }

        /// <summary>
        /// Inversa per eliminazione di Gauss-Jordan con pivot parziale; una matrice singolare
        /// dà una matrice di NaN.
        /// </summary>
        public static Matrix Invert(Matrix m)
        {
            // Eliminates in double precision, where XNA computes in float through cofactors, so
            // results can differ in the last bits.
            double[,] a = new double[4, 8];
            float[] v = m.Valori();
            for (int i = 0; i < 4; i++)
            {
                for (int j = 0; j < 4; j++)
                {
                    a[i, j] = v[i * 4 + j];
                }
                a[i, 4 + i] = 1.0;
            }
            for (int c = 0; c < 4; c++)
            {
                int p = c;
                for (int i = c + 1; i < 4; i++)
                {
                    if (Math.Abs(a[i, c]) > Math.Abs(a[p, c])) p = i;
                }
                if (a[p, c] == 0.0)
                {
                    float[] nan = new float[16];
                    for (int i = 0; i < 16; i++) nan[i] = float.NaN;
                    return DaValori(nan);
                }
                if (p != c)
                {
                    for (int j = 0; j < 8; j++)
                    {
                        double t = a[c, j]; a[c, j] = a[p, j]; a[p, j] = t;
                    }
                }
                double d = a[c, c];
                for (int j = 0; j < 8; j++) a[c, j] /= d;
                for (int i = 0; i < 4; i++)
                {
                    if (i == c) continue;
                    double f = a[i, c];
                    if (f == 0.0) continue;
                    for (int j = 0; j < 8; j++) a[i, j] -= f * a[c, j];
                }
            }
            float[] r = new float[16];
            for (int i = 0; i < 4; i++)
            {
                for (int j = 0; j < 4; j++)
                {
                    r[i * 4 + j] = (float)a[i, 4 + j];
                }
            }
            return DaValori(r);
        }

        /// <summary>
        /// Matrice vista di una camera in posizione che guarda il bersaglio, con l'alto indicato
        /// (terna destrorsa: la camera guarda lungo il proprio -Z).
        /// </summary>
        public static Matrix CreateLookAt(Vector3 cameraPosition, Vector3 cameraTarget, Vector3 cameraUpVector)
        {
            Vector3 z = Vector3.Normalize(cameraPosition - cameraTarget);
            Vector3 x = Vector3.Normalize(Vector3.Cross(cameraUpVector, z));
            Vector3 y = Vector3.Cross(z, x);
            return new Matrix(x.X, y.X, z.X, 0f,
                              x.Y, y.Y, z.Y, 0f,
                              x.Z, y.Z, z.Z, 0f,
                              -Vector3.Dot(x, cameraPosition), -Vector3.Dot(y, cameraPosition), -Vector3.Dot(z, cameraPosition), 1f);
        }

        /// <summary>
        /// Matrice di proiezione prospettica: angolo di vista verticale in radianti, rapporto
        /// larghezza/altezza e distanze dei piani di taglio (profondità 0 sul vicino, 1 sul lontano).
        /// </summary>
        public static Matrix CreatePerspectiveFieldOfView(float fieldOfView, float aspectRatio,
            float nearPlaneDistance, float farPlaneDistance)
        {
            // Every bad argument is reported under the name fieldOfView; XNA names
            // nearPlaneDistance or farPlaneDistance when one of those is the bad value.
            if (fieldOfView <= 0f || fieldOfView >= (float)Math.PI || nearPlaneDistance <= 0f ||
                farPlaneDistance <= nearPlaneDistance)
            {
                throw new ArgumentOutOfRangeException("fieldOfView");
            }
            float ys = 1f / (float)Math.Tan(fieldOfView * 0.5f);
            float xs = ys / aspectRatio;
            float d = nearPlaneDistance - farPlaneDistance;
            return new Matrix(xs, 0f, 0f, 0f,
                              0f, ys, 0f, 0f,
                              0f, 0f, farPlaneDistance / d, -1f,
                              0f, 0f, nearPlaneDistance * farPlaneDistance / d, 0f);
        }

        public static bool operator ==(Matrix a, Matrix b)
        {
            float[] va = a.Valori();
            float[] vb = b.Valori();
            for (int i = 0; i < 16; i++)
            {
                if (va[i] != vb[i]) return false;
            }
            return true;
        }

        public static bool operator !=(Matrix a, Matrix b) { return !(a == b); }

        public bool Equals(Matrix other) { return this == other; }
        public override bool Equals(object obj) { return obj is Matrix && this == (Matrix)obj; }

        public override int GetHashCode()
        {
            // XNA sums the hash codes of the 16 fields, so hash values differ from these.
            int h = 17;
            foreach (float f in Valori()) h = h * 31 + f.GetHashCode();
            return h;
        }
    }
}
