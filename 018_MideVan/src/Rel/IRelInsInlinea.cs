namespace MideVan
{
    /// <summary>
    /// Contenitore di elementi in linea (paragrafo, cella di tabella), letti dagli
    /// scrittori nell'ordine di inserimento.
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
    }
}
