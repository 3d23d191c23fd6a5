namespace MideVan
{
    /// <summary>
    /// Contenitore di elementi in linea (paragrafo, cella di tabella).
    /// </summary>
    public interface IRelInsInlinea
    {
        /// <summary>
        /// Restituisce il numero di elementi in linea.
        /// </summary>
        int NumeroInlinea { get; }

        /// <summary>
        /// Restituisce l'i-esimo elemento in linea.
        /// </summary>
        IRelInlinea Leggi(int i);

        /// <summary>
        /// Accoda un testo.
        /// </summary>
        void Inserisci(RelTesto t);

        /// <summary>
        /// Accoda un testo senza stile proprio.
        /// </summary>
        void Inserisci(string testo);

        /// <summary>
        /// Accoda un testo con lo stile dato.
        /// </summary>
        void Inserisci(string testo, RelStileTes sti);

        /// <summary>
        /// Accoda un a capo.
        /// </summary>
        void ACapo();
    }
}
