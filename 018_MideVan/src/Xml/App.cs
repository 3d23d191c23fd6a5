using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Dati comuni alle applicazioni: lo spazio di nomi XML dei file dati e dei cataloghi.
    /// </summary>
    [StandardModule]
    public static partial class App
    {
        /// <summary>
        /// Prefisso dello spazio di nomi XML dei dati.
        /// </summary>
        public const string XmlNsPrefixOmnia = "omnia";

        /// <summary>
        /// URI dello spazio di nomi XML dei dati.
        /// </summary>
        public const string XmlNsURIOmnia = "urn:MideVan:Omnia";

        /// <summary>
        /// Colore chiaro di sfondo delle finestre delle applicazioni (campiture "vuote", legende).
        /// </summary>
        public static System.Drawing.Color ColoreSfondoOmniaChiaro
        {
            get { return System.Drawing.Color.FromArgb(255, 235, 242, 250); }
        }
    }
}
