/*
 * Maps soil and rock categories to image names from Risorse.NomeImmagine, through read-only static
 * properties. Some categories share an image: RetinoTerrenoNonCoesivo and
 * RetinoTerrenoNonCoesivoSabbia both return SatelliteBlockSand, and RetinoTerrenoCoesivo and
 * RetinoTerrenoCoesivoLimo both return Clayware. Changing one of these returns therefore does not
 * change its pair. The values are enum members, so each call hands back a plain value with no
 * shared state.
 */
namespace MideVan
{
    public static class AppImmaginiStandard
    {
        public static Risorse.NomeImmagine RetinoTerrenoNonCoesivo
        {
            get
            {
                return Risorse.NomeImmagine.SatelliteBlockSand;
            }
        }

        public static Risorse.NomeImmagine RetinoTerrenoNonCoesivoSabbia
        {
            get
            {
                return Risorse.NomeImmagine.SatelliteBlockSand;
            }
        }

        public static Risorse.NomeImmagine RetinoTerrenoNonCoesivoGhiaia
        {
            get
            {
                return Risorse.NomeImmagine.BrickRoodTile;
            }
        }

        public static Risorse.NomeImmagine RetinoTerrenoCoesivo
        {
            get
            {
                return Risorse.NomeImmagine.Clayware;
            }
        }

        public static Risorse.NomeImmagine RetinoTerrenoCoesivoLimo
        {
            get
            {
                return Risorse.NomeImmagine.Clayware;
            }
        }

        public static Risorse.NomeImmagine RetinoTerrenoCoesivoArgilla
        {
            get
            {
                return Risorse.NomeImmagine.AluminumTile;
            }
        }

        public static Risorse.NomeImmagine RetinoTerrenoOrganico
        {
            get
            {
                return Risorse.NomeImmagine.SparkleVeneerSlate;
            }
        }

        public static Risorse.NomeImmagine RetinoRoccia
        {
            get
            {
                return Risorse.NomeImmagine.CrazyHardwood;
            }
        }
    }
}
