using System;
using Microsoft.Xna.Framework;

namespace MideVan
{
    // Superfici fra polilinee 3D a colori.

    /// <summary>
    /// Superficie fra due polilinee 3D con lo stesso numero di vertici, collegate vertice a
    /// vertice, con il colore che passa da quello della prima a quello della seconda.
    /// </summary>
    public sealed class XnaEleIVBPoli3dCollegateColori : XnaEleIVBSolidoColori
    {
        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="pol0">Prima polilinea.</param>
        /// <param name="pol1">Seconda polilinea.</param>
        /// <param name="c0">Colore sulla prima polilinea.</param>
        /// <param name="c1">Colore sulla seconda polilinea.</param>
        /// <param name="nl">Numero di linee interne fra le due polilinee.</param>
        /// <param name="eb">Se vero, disegna i contorni dei triangoli.</param>
        /// <param name="ab">Se vero, abilita blending.</param>
        public XnaEleIVBPoli3dCollegateColori(G3dPolilinea pol0, G3dPolilinea pol1, Color c0, Color c1, int nl,
            bool eb = false, bool ab = false)
            : base(eb, ab, String.Empty)
        {
            G3dPunto[] pt;
            Color[] ct;
            G2dPunto[] tc;
            uint[] it;
            XnaBase.BCPuntiPoli3dCollegate(pol0, pol1, c0, c1, nl, out pt, out ct, out tc, out it);
            ImpostaTriangoli(pt, ct, tc, it);
        }
    }
}
