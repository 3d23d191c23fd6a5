using System;
using Microsoft.Xna.Framework;

namespace MideVan
{
    // Cilindri a colori.

    /// <summary>
    /// Cilindro (tronco di cono, cono se un raggio è nullo) fra due punti, con il colore che
    /// passa da quello del primo punto a quello del secondo; le basi di raggio non nullo sono
    /// chiuse.
    /// </summary>
    public sealed class XnaEleIVBCilindroColori : XnaEleIVBSolidoColori
    {
        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="p0">Centro della prima base.</param>
        /// <param name="p1">Centro della seconda base.</param>
        /// <param name="r0">Raggio della prima base.</param>
        /// <param name="r1">Raggio della seconda base.</param>
        /// <param name="c0">Colore sulla prima base.</param>
        /// <param name="c1">Colore sulla seconda base.</param>
        /// <param name="nf">Numero di facce attorno all'asse (almeno 3).</param>
        /// <param name="nl">Numero di tratti lungo l'asse (almeno 1).</param>
        /// <param name="eb">Se vero, disegna i contorni dei triangoli.</param>
        /// <param name="ab">Se vero, abilita blending.</param>
        public XnaEleIVBCilindroColori(G3dPunto p0, G3dPunto p1, double r0, double r1, Color c0, Color c1,
            int nf, int nl, bool eb = false, bool ab = false)
            : base(eb, ab, String.Empty)
        {
            nf = Math.Max(nf, 3);
            nl = Math.Max(nl, 1);

            //Terna destrorsa u, v, w con w lungo l'asse
            G3dVettore w = new G3dVettore(p0, p1);
            if (w.Modulo > 0.0)
            {
                w.Versore();
            }
            else
            {
                w = G3dVettore.VersoreKz;
            }
            G3dVettore u = w.ProdVett(Math.Abs(w.w) < 0.9 ? G3dVettore.VersoreKz : G3dVettore.VersoreIx);
            u.Versore();
            G3dVettore v = w.ProdVett(u);

            int nb = (r0 > 0.0 ? nf + 1 : 0) + (r1 > 0.0 ? nf + 1 : 0);
            G3dPunto[] pt = new G3dPunto[(nl + 1) * nf + nb];
            Color[] ct = new Color[pt.Length];
            uint[] it = new uint[6 * nf * nl + 3 * (r0 > 0.0 ? nf : 0) + 3 * (r1 > 0.0 ? nf : 0)];
            int m = 0;

            //Superficie laterale: nl + 1 anelli
            for (int j = 0; j <= nl; j++)
            {
                double t = (double)j / nl;
                G3dPunto c = G3d.PuntoMedio(p0, p1, t);
                double r = r0 + (r1 - r0) * t;
                for (int i = 0; i < nf; i++)
                {
                    pt[j * nf + i] = Anello(c, u, v, r, i, nf);
                    ct[j * nf + i] = Color.Lerp(c0, c1, (float)t);
                }
            }
            for (int j = 0; j < nl; j++)
            {
                for (int i = 0; i < nf; i++)
                {
                    uint a = (uint)(j * nf + i);
                    uint b = (uint)(j * nf + (i + 1) % nf);
                    uint d = (uint)((j + 1) * nf + i);
                    uint cc = (uint)((j + 1) * nf + (i + 1) % nf);
                    it[m++] = a; it[m++] = b; it[m++] = cc;
                    it[m++] = a; it[m++] = cc; it[m++] = d;
                }
            }

            //Basi (vertici propri, con la normale lungo l'asse)
            int k = (nl + 1) * nf;
            if (r0 > 0.0)
            {
                Base(p0, u, v, r0, c0, nf, false, pt, ct, it, ref k, ref m);
            }
            if (r1 > 0.0)
            {
                Base(p1, u, v, r1, c1, nf, true, pt, ct, it, ref k, ref m);
            }

            ImpostaTriangoli(pt, ct, new G2dPunto[pt.Length], it);
        }

        /// <summary>
        /// Punto i di nf sulla circonferenza di centro c e raggio r nel piano u, v.
        /// </summary>
        private static G3dPunto Anello(G3dPunto c, G3dVettore u, G3dVettore v, double r, int i, int nf)
        {
            double a = 2.0 * Math.PI * i / nf;
            return c + u * (r * Math.Cos(a)) + v * (r * Math.Sin(a));
        }

        /// <summary>
        /// Base a ventaglio dal centro: antioraria vista da w (sup vero) o da -w.
        /// </summary>
        private static void Base(G3dPunto c, G3dVettore u, G3dVettore v, double r, Color col, int nf, bool sup,
            G3dPunto[] pt, Color[] ct, uint[] it, ref int k, ref int m)
        {
            uint k0 = (uint)k;
            pt[k] = c;
            ct[k++] = col;
            for (int i = 0; i < nf; i++)
            {
                pt[k] = Anello(c, u, v, r, i, nf);
                ct[k++] = col;
            }
            for (int i = 0; i < nf; i++)
            {
                uint a = k0 + 1 + (uint)i;
                uint b = k0 + 1 + (uint)((i + 1) % nf);
                it[m++] = k0;
                it[m++] = (sup ? a : b);
                it[m++] = (sup ? b : a);
            }
        }
    }
}
