namespace MideVan
{
    // Viste standard.

    public static partial class XnaBase
    {
        /// <summary>
        /// Viste standard di una scena (coordinate MideVan, z verso l'alto): la camera guarda il
        /// centro della scena dalla parte indicata.
        /// </summary>
        public enum VistaStandard
        {
            /// <summary>Da destra, davanti e sopra (x+, y-, z+).</summary>
            Isometrica,
            /// <summary>Da dietro (y+).</summary>
            Retro,
            /// <summary>Da sinistra (x-).</summary>
            Sx,
            /// <summary>Da destra (x+).</summary>
            Dx,
            /// <summary>Dall'alto (z+), con l'asse y verso l'alto dello schermo.</summary>
            Sopra,
            /// <summary>Di traverso, orizzontale da destra e davanti (x+, y-).</summary>
            Traversa,
            /// <summary>Di traverso, orizzontale da destra e dietro (x+, y+).</summary>
            TraversaRetro
        }
    }
}
