/*
 * Declares the names of the images used as tiles for pattern fills. Nessuna is 0 and every other
 * name takes the next number in order of declaration, so the first named tile is 1.
 */
namespace MideVan
{
    /// <summary>
    /// Risorse grafiche comuni alle applicazioni.
    /// </summary>
    public static partial class Risorse
    {
        /// <summary>
        /// Nomi delle immagini usate come piastrelle dei retini (vedi AppImmaginiStandard).
        /// </summary>
        public enum NomeImmagine
        {
            /// <summary>
            /// The values are implicit, so inserting or removing a name changes the number of every
            /// name after it.
            /// </summary>
            Nessuna = 0,
            SatelliteBlockSand,
            BrickRoodTile,
            Clayware,
            AluminumTile,
            SparkleVeneerSlate,
            CrazyHardwood,
            // Piastrelle dei retini litologici (030 DalreZa, StileRetinoStrato)
            AnIdrite, Argilla, Bitum_Graniglia, Bitume_2, Brec, Breccia,
            Ctoss, Filoni1, Ghiaia1, Ghiaia1A20R, Ghioreliev, Isp30,
            Lignite, Limo, Limogl, Macadam, Marna, Micascisti,
            Muri1, Muri2, Muri_Mattoni, Pft, Pft30, Pietbas,
            Pietcal, Pietra, Planostr, Psabbiecementatenew, Riporto, Roccia,
            Sabbia, SabbiaFoglie, Sabbiavolg, Sassout, Sbb, Sbd,
            Sbf, Sbg100, Sbm, Scisto, Sintemp, Sminu,
            T3, T4, T5, Terre_rinforzate, argilla_scura, detrito,
            lapide_calc_new1, lapide_dolo_new1, muri_mattoni_orizzontali, muri_pietre_angolari, muri_pietre_rotonde, muri_pietrerotonde,
            muri_quadratini, roccia_ab_5, roccia_forra1, roccia_forra2, roccia_p11, roccia_p2_verde,
            roccia_p3_verde, roccia_p4_verde, roccia_p5_verde, roccia_p6_verde
        }
    }
}
