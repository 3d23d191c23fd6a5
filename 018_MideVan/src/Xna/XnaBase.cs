using System;
using System.Collections.Generic;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Base del disegno XNA: tipi di vertice, opzioni, conversioni di coordinate e geometria dei buffer.

    /// <summary>
    /// Funzioni e tipi comuni agli elementi grafici XNA.
    /// Le coordinate MideVan hanno l'asse z verso l'alto, quelle XNA l'asse y verso l'alto:
    /// il punto (x, y, z) diventa (x, z, -y), sempre in una terna destrorsa.
    /// </summary>
    public static partial class XnaBase
    {
        #region Tipi
        /// <summary>
        /// Opzioni di disegno.
        /// </summary>
        public sealed class OpzDisegno
        {
            /// <summary>
            /// Costruttore di default: bordi neri.
            /// </summary>
            public OpzDisegno()
            {
                ColoreBordi = Color.Black;
            }

            /// <summary>
            /// Colore dei bordi.
            /// </summary>
            public Color ColoreBordi { get; set; }

            /// <summary>
            /// Colore del bordo di un elemento: il colore dei bordi con la trasparenza dell'elemento.
            /// </summary>
            /// <param name="c">Colore dell'elemento.</param>
            /// <returns>Colore del bordo.</returns>
            public Color ColoreBordo(Color c)
            {
                Color cb = ColoreBordi;
                cb.A = c.A;
                return cb;
            }
        }

        /// <summary>
        /// Vertice con posizione, normale, colore e coordinate texture.
        /// </summary>
        public struct VertexPositionNormalColorTexture : IVertexType
        {
            public Vector3 Position;
            public Vector3 Normal;
            public Color Color;
            public Vector2 TextureCoordinate;

            /// <summary>
            /// Struttura del vertice.
            /// </summary>
            public static readonly VertexDeclaration VertexDeclaration = new VertexDeclaration(
                new VertexElement(0, VertexElementFormat.Vector3, VertexElementUsage.Position, 0),
                new VertexElement(12, VertexElementFormat.Vector3, VertexElementUsage.Normal, 0),
                new VertexElement(24, VertexElementFormat.Color, VertexElementUsage.Color, 0),
                new VertexElement(28, VertexElementFormat.Vector2, VertexElementUsage.TextureCoordinate, 0));

            VertexDeclaration IVertexType.VertexDeclaration { get { return VertexDeclaration; } }
        }

        /// <summary>
        /// Vertice con posizione, normale e colore.
        /// </summary>
        public struct VertexPositionNormalColor : IVertexType
        {
            public Vector3 Position;
            public Vector3 Normal;
            public Color Color;

            /// <summary>
            /// Struttura del vertice.
            /// </summary>
            public static readonly VertexDeclaration VertexDeclaration = new VertexDeclaration(
                new VertexElement(0, VertexElementFormat.Vector3, VertexElementUsage.Position, 0),
                new VertexElement(12, VertexElementFormat.Vector3, VertexElementUsage.Normal, 0),
                new VertexElement(24, VertexElementFormat.Color, VertexElementUsage.Color, 0));

            VertexDeclaration IVertexType.VertexDeclaration { get { return VertexDeclaration; } }
        }
        #endregion

        #region Coordinate
        /// <summary>
        /// Punto MideVan (z in alto) in coordinate XNA (y in alto).
        /// </summary>
        /// <param name="p">Punto.</param>
        /// <returns>Punto XNA.</returns>
        public static Vector3 RHPunto(G3dPunto p)
        {
            return new Vector3((float)p.x, (float)p.z, -(float)p.y);
        }

        /// <summary>
        /// Matrice che porta le coordinate MideVan in coordinate XNA: Vector3.Transform(v, RHMatrice())
        /// dà lo stesso punto di RHPunto.
        /// </summary>
        /// <returns>Matrice di conversione.</returns>
        public static Matrix RHMatrice()
        {
            return new Matrix(1f, 0f, 0f, 0f,
                              0f, 0f, -1f, 0f,
                              0f, 1f, 0f, 0f,
                              0f, 0f, 0f, 1f);
        }

        /// <summary>
        /// Coordinate texture di un punto 2D.
        /// </summary>
        /// <param name="p">Punto (u, v).</param>
        /// <returns>Coordinate texture.</returns>
        public static Vector2 TexPunto(G2dPunto p)
        {
            return new Vector2((float)p.x, (float)p.y);
        }
        #endregion

        #region Geometria
        /// <summary>
        /// Sfera circoscritta ai punti: la sfera "a bolla" parte dai due punti più lontani lungo
        /// la direzione di massima estensione e si allarga a inglobare ogni punto esterno.
        /// </summary>
        /// <param name="pt">Punti.</param>
        /// <param name="minimizza">Se vero, confronta anche la sfera centrata nel rettangolo
        /// di ingombro e restituisce la minore delle due.</param>
        /// <returns>Sfera circoscritta (vuota se non ci sono punti).</returns>
        public static BoundingSphere CalcolaSferaCircoscrittaBubble(Vector3[] pt, bool minimizza)
        {
            if (Object.ReferenceEquals(pt, null) || pt.Length == 0)
            {
                return new BoundingSphere();
            }

            //Estremi lungo gli assi
            int[] imin = new int[3];
            int[] imax = new int[3];
            for (int i = 1; i < pt.Length; i++)
            {
                for (int k = 0; k < 3; k++)
                {
                    if (Componente(pt[i], k) < Componente(pt[imin[k]], k)) imin[k] = i;
                    if (Componente(pt[i], k) > Componente(pt[imax[k]], k)) imax[k] = i;
                }
            }

            //Coppia più distante fra le tre
            int kd = 0;
            float d2max = -1f;
            for (int k = 0; k < 3; k++)
            {
                float d2 = (pt[imax[k]] - pt[imin[k]]).LengthSquared();
                if (d2 > d2max)
                {
                    d2max = d2;
                    kd = k;
                }
            }
            Vector3 c = (pt[imin[kd]] + pt[imax[kd]]) * 0.5f;
            float r = (float)Math.Sqrt(d2max) * 0.5f;

            //Crescita della bolla
            for (int i = 0; i < pt.Length; i++)
            {
                float d = Vector3.Distance(pt[i], c);
                if (d > r)
                {
                    float rn = (r + d) * 0.5f;
                    c = c + (pt[i] - c) * ((rn - r) / d);
                    r = rn;
                }
            }
            BoundingSphere bs = new BoundingSphere(c, r);

            if (minimizza)
            {
                Vector3 cb = new Vector3((pt[imin[0]].X + pt[imax[0]].X) * 0.5f,
                                         (pt[imin[1]].Y + pt[imax[1]].Y) * 0.5f,
                                         (pt[imin[2]].Z + pt[imax[2]].Z) * 0.5f);
                float rb = 0f;
                for (int i = 0; i < pt.Length; i++)
                {
                    rb = Math.Max(rb, Vector3.Distance(pt[i], cb));
                }
                if (rb < bs.Radius)
                {
                    bs = new BoundingSphere(cb, rb);
                }
            }
            return bs;
        }

        static float Componente(Vector3 v, int k)
        {
            return (k == 0 ? v.X : (k == 1 ? v.Y : v.Z));
        }

        /// <summary>
        /// Intersezione raggio e triangolo (entrambe le facce).
        /// </summary>
        /// <param name="r">Raggio.</param>
        /// <param name="p0">Vertice.</param>
        /// <param name="p1">Vertice.</param>
        /// <param name="p2">Vertice.</param>
        /// <returns>Parametro t del punto r.Position + r.Direction * t, null se non intersecato.</returns>
        public static float? IntersecaRaggioTriangolo(Ray r, Vector3 p0, Vector3 p1, Vector3 p2)
        {
            Vector3 e1 = p1 - p0;
            Vector3 e2 = p2 - p0;
            Vector3 pv = Vector3.Cross(r.Direction, e2);
            float det = Vector3.Dot(e1, pv);
            //Raggio parallelo al piano o triangolo degenere
            if (Math.Abs(det) < 1e-12f)
            {
                return null;
            }
            float inv = 1f / det;
            Vector3 tv = r.Position - p0;
            float u = Vector3.Dot(tv, pv) * inv;
            if (u < 0f || u > 1f)
            {
                return null;
            }
            Vector3 qv = Vector3.Cross(tv, e1);
            float v = Vector3.Dot(r.Direction, qv) * inv;
            if (v < 0f || u + v > 1f)
            {
                return null;
            }
            float t = Vector3.Dot(e2, qv) * inv;
            if (t < 0f)
            {
                return null;
            }
            return t;
        }

        /// <summary>
        /// Normali ai vertici: media delle normali dei triangoli che li usano.
        /// </summary>
        /// <param name="pos">Posizioni dei vertici.</param>
        /// <param name="ind">Indici dei triangoli (terne).</param>
        /// <returns>Normali unitarie (nulle per i vertici non usati).</returns>
        static Vector3[] Normali(Vector3[] pos, IList<int> ind)
        {
            Vector3[] n = new Vector3[pos.Length];
            for (int i = 0; i + 2 < ind.Count; i += 3)
            {
                Vector3 fn = Vector3.Cross(pos[ind[i + 1]] - pos[ind[i]], pos[ind[i + 2]] - pos[ind[i]]);
                n[ind[i]] += fn;
                n[ind[i + 1]] += fn;
                n[ind[i + 2]] += fn;
            }
            for (int i = 0; i < n.Length; i++)
            {
                n[i] = Vector3.Normalize(n[i]);
            }
            return n;
        }

        /// <summary>
        /// Calcola le normali dei vertici dai triangoli.
        /// </summary>
        /// <param name="vert">Vertici.</param>
        /// <param name="ind">Indici dei triangoli.</param>
        public static void CalcolaPerpendicolari(VertexPositionNormalColorTexture[] vert, uint[] ind)
        {
            Vector3[] pos = new Vector3[vert.Length];
            for (int i = 0; i < vert.Length; i++) pos[i] = vert[i].Position;
            Vector3[] n = Normali(pos, Array.ConvertAll(ind, k => (int)k));
            for (int i = 0; i < vert.Length; i++) vert[i].Normal = n[i];
        }
        #endregion

        #region Costruzione buffer
        /// <summary>
        /// Crea vertex e index buffer di un poligono 3D a un colore.
        /// </summary>
        /// <param name="dev">Dispositivo grafico.</param>
        /// <param name="pol">Polilinea del contorno.</param>
        /// <param name="ind">Indici dei triangoli sui vertici della polilinea (null se non triangolato).</param>
        /// <param name="c">Colore.</param>
        /// <param name="usage">Uso dei buffer.</param>
        /// <param name="vb">Vertex buffer (null se non ci sono triangoli).</param>
        /// <param name="ib">Index buffer (null se non ci sono triangoli).</param>
        /// <param name="npv">Numero di vertici.</param>
        /// <param name="npi">Numero di triangoli.</param>
        public static void BCCreaSupPoligono3d(GraphicsDevice dev, G3dPolilinea pol, int[] ind, Color c,
            BufferUsage usage, out VertexBuffer vb, out IndexBuffer ib, out int npv, out int npi)
        {
            vb = null;
            ib = null;
            npv = 0;
            npi = 0;
            if (Object.ReferenceEquals(pol, null) || Object.ReferenceEquals(ind, null) || ind.Length < 3)
            {
                return;
            }

            VertexPositionNormalColor[] vert = new VertexPositionNormalColor[pol.NumVertici];
            Vector3[] pos = new Vector3[vert.Length];
            for (int i = 0; i < vert.Length; i++)
            {
                pos[i] = RHPunto(pol[i]);
            }
            Vector3[] n = Normali(pos, ind);
            for (int i = 0; i < vert.Length; i++)
            {
                vert[i].Position = pos[i];
                vert[i].Normal = n[i];
                vert[i].Color = c;
            }

            vb = new VertexBuffer(dev, VertexPositionNormalColor.VertexDeclaration, vert.Length, usage);
            vb.SetData(vert);
            ib = new IndexBuffer(dev, typeof(int), ind.Length, usage);
            ib.SetData(ind);
            npv = vert.Length;
            npi = ind.Length / 3;
        }

        /// <summary>
        /// Punti di un quadrilatero p0, p1, p2, p3 (due triangoli, texture intera).
        /// </summary>
        public static void BCPuntiQuadrilatero(G3dPunto p0, G3dPunto p1, G3dPunto p2, G3dPunto p3, Color col,
            out G3dPunto[] pt, out Color[] ct, out G2dPunto[] tc, out uint[] it)
        {
            BCPuntiQuadrilatero(p0, p1, p2, p3, 1, 1, false, col, out pt, out ct, out tc, out it);
        }

        /// <summary>
        /// Punti di un quadrilatero p0, p1, p2, p3 diviso in n1 x n2 quadrilateri (interpolazione
        /// bilineare; n1 lungo p0-p1, n2 lungo p0-p3). La coordinata texture cresce di 1 a ogni
        /// quadrilatero; con aftx (faccia verticale I,K o r,t) la seconda coordinata è ribaltata,
        /// così che la texture stia diritta.
        /// </summary>
        public static void BCPuntiQuadrilatero(G3dPunto p0, G3dPunto p1, G3dPunto p2, G3dPunto p3,
            int n1, int n2, bool aftx, Color col,
            out G3dPunto[] pt, out Color[] ct, out G2dPunto[] tc, out uint[] it)
        {
            n1 = Math.Max(n1, 1);
            n2 = Math.Max(n2, 1);
            int nv = (n1 + 1) * (n2 + 1);
            pt = new G3dPunto[nv];
            ct = new Color[nv];
            tc = new G2dPunto[nv];
            for (int j = 0; j <= n2; j++)
            {
                double s = (double)j / n2;
                for (int i = 0; i <= n1; i++)
                {
                    double r = (double)i / n1;
                    int k = j * (n1 + 1) + i;
                    pt[k] = new G3dPunto(
                        (1 - r) * (1 - s) * p0.x + r * (1 - s) * p1.x + r * s * p2.x + (1 - r) * s * p3.x,
                        (1 - r) * (1 - s) * p0.y + r * (1 - s) * p1.y + r * s * p2.y + (1 - r) * s * p3.y,
                        (1 - r) * (1 - s) * p0.z + r * (1 - s) * p1.z + r * s * p2.z + (1 - r) * s * p3.z);
                    ct[k] = col;
                    tc[k] = new G2dPunto(i, (aftx ? n2 - j : j));
                }
            }
            it = new uint[6 * n1 * n2];
            int m = 0;
            for (int j = 0; j < n2; j++)
            {
                for (int i = 0; i < n1; i++)
                {
                    uint a = (uint)(j * (n1 + 1) + i);
                    uint b = a + 1;
                    uint d = (uint)((j + 1) * (n1 + 1) + i);
                    uint c = d + 1;
                    it[m++] = a; it[m++] = b; it[m++] = c;
                    it[m++] = a; it[m++] = c; it[m++] = d;
                }
            }
        }

        /// <summary>
        /// Punti della superficie che unisce un punto ai lati di una polilinea (ventaglio di
        /// triangoli pt0, pol[i], pol[i+1]). La texture va da pt0 (v = 0) alla polilinea (v = 1),
        /// con u proporzionale alla lunghezza percorsa sulla polilinea.
        /// </summary>
        public static void BCPuntiSupPoli3dPunto(G3dPunto pt0, G3dPolilinea pol, Color colpt, Color colpol,
            bool invtri, out G3dPunto[] pt, out Color[] ct, out G2dPunto[] tc, out uint[] it)
        {
            int n = pol.NumVertici;
            pt = new G3dPunto[n + 1];
            ct = new Color[n + 1];
            tc = new G2dPunto[n + 1];
            double[] lp = LunghezzeProgressive(pol);
            pt[0] = pt0;
            ct[0] = colpt;
            tc[0] = new G2dPunto(0.5, 0.0);
            for (int i = 0; i < n; i++)
            {
                pt[i + 1] = pol[i];
                ct[i + 1] = colpol;
                tc[i + 1] = new G2dPunto(lp[i], 1.0);
            }
            it = new uint[3 * Math.Max(n - 1, 0)];
            for (int i = 0; i + 1 < n; i++)
            {
                it[3 * i] = 0;
                it[3 * i + 1] = (uint)(invtri ? i + 2 : i + 1);
                it[3 * i + 2] = (uint)(invtri ? i + 1 : i + 2);
            }
        }

        /// <summary>
        /// Punti della superficie fra due polilinee con lo stesso numero di vertici, collegate
        /// vertice a vertice, divisa in nl + 1 strisce da nl linee interne. Il colore passa da
        /// col0 a col1; la texture ha u lungo le polilinee e v da pol0 (0) a pol1 (1).
        /// </summary>
        public static void BCPuntiPoli3dCollegate(G3dPolilinea pol0, G3dPolilinea pol1, Color col0, Color col1,
            int nl, out G3dPunto[] pt, out Color[] ct, out G2dPunto[] tc, out uint[] it)
        {
            int n = Math.Min(pol0.NumVertici, pol1.NumVertici);
            int ns = Math.Max(nl, 0) + 1;
            pt = new G3dPunto[n * (ns + 1)];
            ct = new Color[pt.Length];
            tc = new G2dPunto[pt.Length];
            double[] lp = LunghezzeProgressive(pol0);
            for (int j = 0; j <= ns; j++)
            {
                double t = (double)j / ns;
                for (int i = 0; i < n; i++)
                {
                    int k = j * n + i;
                    pt[k] = new G3dPunto(pol0[i].x + (pol1[i].x - pol0[i].x) * t,
                                         pol0[i].y + (pol1[i].y - pol0[i].y) * t,
                                         pol0[i].z + (pol1[i].z - pol0[i].z) * t);
                    ct[k] = Color.Lerp(col0, col1, (float)t);
                    tc[k] = new G2dPunto(lp[i], t);
                }
            }
            it = new uint[6 * Math.Max(n - 1, 0) * ns];
            int m = 0;
            for (int j = 0; j < ns; j++)
            {
                for (int i = 0; i + 1 < n; i++)
                {
                    uint a = (uint)(j * n + i);
                    uint b = a + 1;
                    uint d = (uint)((j + 1) * n + i);
                    uint c = d + 1;
                    it[m++] = a; it[m++] = b; it[m++] = c;
                    it[m++] = a; it[m++] = c; it[m++] = d;
                }
            }
        }

        /// <summary>
        /// Punti della superficie di un parallelepipedo (prisma) fra due polilinee chiuse collegate:
        /// una faccia piana per ogni lato (vertici propri, così che le normali restino quelle
        /// della faccia) e le due basi, a ventaglio dal primo vertice.
        /// </summary>
        public static void BCPuntiSupParallelepipedo(G3dPolilinea pol0, G3dPolilinea pol1, Color col0, Color col1,
            out G3dPunto[] pt, out Color[] ct, out G2dPunto[] tc, out uint[] it)
        {
            G3dPunto[] b0 = VerticiDistinti(pol0);
            G3dPunto[] b1 = VerticiDistinti(pol1);
            int n = Math.Min(b0.Length, b1.Length);
            List<G3dPunto> lpt = new List<G3dPunto>();
            List<Color> lct = new List<Color>();
            List<G2dPunto> ltc = new List<G2dPunto>();
            List<uint> lit = new List<uint>();
            G2dPunto[] tq = new G2dPunto[] { new G2dPunto(0, 0), new G2dPunto(1, 0), new G2dPunto(1, 1), new G2dPunto(0, 1) };

            //Facce laterali
            for (int i = 0; i < n && n > 2; i++)
            {
                int i1 = (i + 1) % n;
                uint a = (uint)lpt.Count;
                lpt.Add(b0[i]); lpt.Add(b0[i1]); lpt.Add(b1[i1]); lpt.Add(b1[i]);
                lct.Add(col0); lct.Add(col0); lct.Add(col1); lct.Add(col1);
                ltc.AddRange(tq);
                lit.AddRange(new uint[] { a, a + 1, a + 2, a, a + 2, a + 3 });
            }

            //Basi (con versi opposti)
            for (int f = 0; f < 2 && n > 2; f++)
            {
                G3dPunto[] b = (f == 0 ? b0 : b1);
                uint a = (uint)lpt.Count;
                for (int i = 0; i < n; i++)
                {
                    lpt.Add(b[i]);
                    lct.Add(f == 0 ? col0 : col1);
                    ltc.Add(tq[i % 4]);
                }
                for (int i = 1; i + 1 < n; i++)
                {
                    if (f == 0)
                    {
                        lit.AddRange(new uint[] { a, a + (uint)(i + 1), a + (uint)i });
                    }
                    else
                    {
                        lit.AddRange(new uint[] { a, a + (uint)i, a + (uint)(i + 1) });
                    }
                }
            }

            pt = lpt.ToArray();
            ct = lct.ToArray();
            tc = ltc.ToArray();
            it = lit.ToArray();
        }

        /// <summary>
        /// Vertici di una polilinea senza la ripetizione finale del primo.
        /// </summary>
        static G3dPunto[] VerticiDistinti(G3dPolilinea pol)
        {
            int n = pol.NumVertici;
            if (n > 1 && pol[0] == pol[n - 1])
            {
                --n;
            }
            G3dPunto[] v = new G3dPunto[n];
            for (int i = 0; i < n; i++) v[i] = pol[i];
            return v;
        }

        /// <summary>
        /// Lunghezza percorsa fino a ogni vertice, divisa per la lunghezza totale (0 ... 1).
        /// </summary>
        static double[] LunghezzeProgressive(G3dPolilinea pol)
        {
            int n = pol.NumVertici;
            double[] l = new double[n];
            for (int i = 1; i < n; i++)
            {
                l[i] = l[i - 1] + new G3dVettore(pol[i - 1], pol[i]).Modulo;
            }
            for (int i = 1; i < n; i++)
            {
                l[i] = (l[n - 1] > 0.0 ? l[i] / l[n - 1] : (double)i / (n - 1));
            }
            return l;
        }
        #endregion

        #region Texture e disegno
        /// <summary>
        /// Colori della texture alle coordinate date (pixel più vicino, coordinate fuori da 0 ... 1
        /// riflesse a specchio come con TextureAddressMode.Mirror).
        /// </summary>
        /// <param name="t2d">Texture.</param>
        /// <param name="coord">Coordinate texture.</param>
        /// <returns>Un colore per coordinata.</returns>
        public static Color[] LeggiColori(Texture2D t2d, Vector2[] coord)
        {
            Color[] pix = new Color[t2d.Width * t2d.Height];
            t2d.GetData(pix);
            Color[] c = new Color[coord.Length];
            for (int i = 0; i < coord.Length; i++)
            {
                int px = (int)Math.Round(Specchio(coord[i].X) * (t2d.Width - 1));
                int py = (int)Math.Round(Specchio(coord[i].Y) * (t2d.Height - 1));
                c[i] = pix[py * t2d.Width + px];
            }
            return c;
        }

        static float Specchio(float f)
        {
            float m = f - 2f * (float)Math.Floor(f / 2f);
            return (m > 1f ? 2f - m : m);
        }

        /// <summary>
        /// Disegna una spezzata per punti (senza luci né culling), con la matrice mondo corrente.
        /// </summary>
        /// <param name="eff">Effetti.</param>
        /// <param name="vpc">Punti con colore.</param>
        public static void DisegnaWireFramePunti(XnaEffetti eff, VertexPositionColor[] vpc)
        {
            if (vpc.Length < 2)
            {
                return;
            }
            Effect e = eff.EffVertexColor(false, false, CullMode.None);
            foreach (EffectPass p in e.CurrentTechnique.Passes)
            {
                p.Apply();
                eff.Dispositivo.DrawUserPrimitives(PrimitiveType.LineStrip, vpc, 0, vpc.Length - 1);
            }
        }
        #endregion
    }
}
