// Stand-in for Managed DirectX 1.1 (Microsoft.DirectX), written for this project: vector and 4x4 matrix (row vectors, left-handed) that compute for real.
using System;

namespace Microsoft.DirectX
{
    /// <summary>
    /// Only fields and a constructor are public here, whereas Managed DirectX's Vector3 also offers
    /// arithmetic operators and methods such as Normalize, Cross and Dot.
    /// </summary>
    public struct Vector3
    {
        public float X, Y, Z;

        public Vector3(float valueX, float valueY, float valueZ)
        {
            X = valueX; Y = valueY; Z = valueZ;
        }

        static Vector3 Meno(Vector3 a, Vector3 b) { return new Vector3(a.X - b.X, a.Y - b.Y, a.Z - b.Z); }
        static float Scalare(Vector3 a, Vector3 b) { return a.X * b.X + a.Y * b.Y + a.Z * b.Z; }
        static Vector3 Vettoriale(Vector3 a, Vector3 b) { return new Vector3(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X); }
        static Vector3 Versore(Vector3 a)
        {
            float l = (float)Math.Sqrt(Scalare(a, a));
            return l == 0 ? a : new Vector3(a.X / l, a.Y / l, a.Z / l);
        }

        internal static void Assi(Vector3 occhio, Vector3 bersaglio, Vector3 alto, out Vector3 x, out Vector3 y, out Vector3 z)
        {
            z = Versore(Meno(bersaglio, occhio));
            x = Versore(Vettoriale(alto, z));
            y = Vettoriale(z, x);
        }

        internal static float Punto(Vector3 a, Vector3 b) { return Scalare(a, b); }
    }

    /// <summary>
    /// Apart from these three factories this struct has no operators or methods, unlike Managed
    /// DirectX's Matrix, which offers multiplication, Translation and more.
    /// </summary>
    public struct Matrix
    {
        public float M11, M12, M13, M14, M21, M22, M23, M24, M31, M32, M33, M34, M41, M42, M43, M44;

        public static Matrix Identity
        {
            get { Matrix m = new Matrix(); m.M11 = m.M22 = m.M33 = m.M44 = 1; return m; }
        }

        /// <summary>Roll about Z, then pitch about X, then yaw about Y (angles in radians).</summary>
        public static Matrix RotationYawPitchRoll(float yaw, float pitch, float roll)
        {
            double cy = Math.Cos(yaw), sy = Math.Sin(yaw), cp = Math.Cos(pitch), sp = Math.Sin(pitch), cr = Math.Cos(roll), sr = Math.Sin(roll);
            Matrix m = Identity;
            m.M11 = (float)(cr * cy + sr * sp * sy); m.M12 = (float)(sr * cp); m.M13 = (float)(sr * sp * cy - cr * sy);
            m.M21 = (float)(cr * sp * sy - sr * cy); m.M22 = (float)(cr * cp); m.M23 = (float)(sr * sy + cr * sp * cy);
            m.M31 = (float)(cp * sy); m.M32 = (float)(-sp); m.M33 = (float)(cp * cy);
            return m;
        }

        public static Matrix PerspectiveFovLH(float fieldOfViewY, float aspectRatio, float znearPlane, float zfarPlane)
        {
            float ys = (float)(1.0 / Math.Tan(fieldOfViewY / 2.0));
            Matrix m = new Matrix();
            m.M11 = ys / aspectRatio; m.M22 = ys;
            m.M33 = zfarPlane / (zfarPlane - znearPlane); m.M34 = 1;
            m.M43 = -znearPlane * zfarPlane / (zfarPlane - znearPlane);
            return m;
        }

        public static Matrix LookAtLH(Vector3 cameraPosition, Vector3 cameraTarget, Vector3 cameraUpVector)
        {
            Vector3 x, y, z;
            Vector3.Assi(cameraPosition, cameraTarget, cameraUpVector, out x, out y, out z);
            Matrix m = Identity;
            m.M11 = x.X; m.M12 = y.X; m.M13 = z.X;
            m.M21 = x.Y; m.M22 = y.Y; m.M23 = z.Y;
            m.M31 = x.Z; m.M32 = y.Z; m.M33 = z.Z;
            m.M41 = -Vector3.Punto(x, cameraPosition); m.M42 = -Vector3.Punto(y, cameraPosition); m.M43 = -Vector3.Punto(z, cameraPosition);
            return m;
        }
    }
}
