using System;
using Microsoft.Xna.Framework;

namespace MideVan
{
    // Sfere a colori.

    /// <summary>
    /// Sfera divisa in meridiani e paralleli, con il colore che passa da quello del polo in
    /// basso (z minima) a quello del polo in alto.
    /// </summary>
    public sealed class XnaEleIVBSferaColori : XnaEleIVBSolidoColori
    {
        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="p">Centro.</param>
        /// <param name="r">Raggio.</param>
        /// <param name="c0">Colore del polo in basso.</param>
        /// <param name="c1">Colore del polo in alto.</param>
        /// <param name="nm">Numero di meridiani (almeno 3).</param>
        /// <param name="np">Numero di fasce fra i poli (almeno 2).</param>
        /// <param name="eb">Se vero, disegna i contorni dei triangoli.</param>
        /// <param name="ab">Se vero, abilita blending.</param>
        public XnaEleIVBSferaColori(G3dPunto p, double r, Color c0, Color c1, int nm, int np,
            bool eb = false, bool ab = false)
            : base(eb, ab, String.Empty)
        {
            nm = Math.Max(nm, 3);
            np = Math.Max(np, 2);
            G3dPunto[] pt = new G3dPunto[(np + 1) * nm];
            Color[] ct = new Color[pt.Length];
            for (int j = 0; j <= np; j++)
            {
                double f = Math.PI * ((double)j / np - 0.5);
                for (int i = 0; i < nm; i++)
                {
                    double a = 2.0 * Math.PI * i / nm;
                    pt[j * nm + i] = p.Traslato(r * Math.Cos(f) * Math.Cos(a), r * Math.Cos(f) * Math.Sin(a), r * Math.Sin(f));
                    ct[j * nm + i] = Color.Lerp(c0, c1, (float)j / np);
                }
            }
            //Fasce dal basso in alto, antiorarie viste da fuori
            uint[] it = new uint[6 * nm * np];
            int m = 0;
            for (int j = 0; j < np; j++)
            {
                for (int i = 0; i < nm; i++)
                {
                    uint a = (uint)(j * nm + i);
                    uint b = (uint)(j * nm + (i + 1) % nm);
                    uint d = (uint)((j + 1) * nm + i);
                    uint c = (uint)((j + 1) * nm + (i + 1) % nm);
                    it[m++] = a; it[m++] = b; it[m++] = c;
                    it[m++] = a; it[m++] = c; it[m++] = d;
                }
            }
            ImpostaTriangoli(pt, ct, new G2dPunto[pt.Length], it);
        }
    }
}
