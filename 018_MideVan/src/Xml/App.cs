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
    }
}
