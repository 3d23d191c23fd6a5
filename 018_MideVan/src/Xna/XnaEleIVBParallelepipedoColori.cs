using System;
using Microsoft.Xna.Framework;

namespace MideVan
{
    // Parallelepipedi a colori.

    /// <summary>
    /// Parallelepipedo a un colore con gli spigoli lungo gli assi, dato dal centro e dalle tre
    /// dimensioni.
    /// </summary>
    public sealed class XnaEleIVBParallelepipedoColori : XnaEleIVBSolidoColori
    {
        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="p">Centro.</param>
        /// <param name="dx">Dimensione lungo x.</param>
        /// <param name="dy">Dimensione lungo y.</param>
        /// <param name="dz">Dimensione lungo z.</param>
        /// <param name="col">Colore.</param>
        /// <param name="eb">Se vero, disegna i contorni dei triangoli.</param>
        /// <param name="ab">Se vero, abilita blending.</param>
        public XnaEleIVBParallelepipedoColori(G3dPunto p, double dx, double dy, double dz, Color col,
            bool eb = false, bool ab = false)
            : base(eb, ab, String.Empty)
        {
            //Base inferiore e superiore, antiorarie viste dall'alto
            G3dPolilinea pol0 = new G3dPolilinea();
            G3dPolilinea pol1 = new G3dPolilinea();
            double[] sx = { -0.5, 0.5, 0.5, -0.5 };
            double[] sy = { -0.5, -0.5, 0.5, 0.5 };
            for (int i = 0; i < 4; i++)
            {
                pol0.Aggiungi(p.Traslato(sx[i] * dx, sy[i] * dy, -0.5 * dz));
                pol1.Aggiungi(p.Traslato(sx[i] * dx, sy[i] * dy, 0.5 * dz));
            }
            G3dPunto[] pt;
            Color[] ct;
            G2dPunto[] tc;
            uint[] it;
            XnaBase.BCPuntiSupParallelepipedo(pol0, pol1, col, col, out pt, out ct, out tc, out it);
            ImpostaTriangoli(pt, ct, tc, it);
        }
    }
}
