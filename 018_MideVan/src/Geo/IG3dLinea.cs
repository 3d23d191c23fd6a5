using System;

namespace MideVan
{
    /// <summary>
    /// Linea nello spazio.
    /// </summary>
    public interface IG3dLinea : ICloneable
    {
        bool Limitato { get; }

        G3dRett Limiti();

        /// <summary>
        /// Punto di parametro t (0 inizio, 1 fine) lungo la linea.
        /// </summary>
        G3dPunto Punto(double t);

        double Lunghezza();

        double Distanza(G3dPunto p);

        bool Proietta(G3dPunto p, ref G3dPunto ppr);

        /// <summary>
        /// Lato più vicino a p (indl), suo estremo più vicino (indv) e distanza quadratica d2.
        /// </summary>
        void LatoVicino(G3dPunto p, ref int indl, ref int indv, ref double d2);
    }
}
