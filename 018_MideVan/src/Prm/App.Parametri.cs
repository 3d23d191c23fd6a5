namespace MideVan
{
    public static partial class App
    {
        /// <summary>Crea i parametri predefiniti della categoria data (EstDatiProgramma).</summary>
        public delegate PrmParametri GeneraParametriDefault(string nomcat);
    }
}
