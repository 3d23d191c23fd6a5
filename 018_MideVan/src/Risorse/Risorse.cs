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
            Nessuna = 0,
            SatelliteBlockSand,
            BrickRoodTile,
            Clayware,
            AluminumTile,
            SparkleVeneerSlate,
            CrazyHardwood
        }
    }
}
