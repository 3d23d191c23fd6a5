namespace MideVan
{
    /// <summary>
    /// Oggetto in grado di controllare la coerenza dei propri dati.
    /// </summary>
    public interface IErrAutoDiagnosi
    {
        /// <summary>
        /// Controlla i dati e restituisce il numero di errori rilevati.
        /// </summary>
        int Controlla();

        /// <summary>
        /// Controlla i dati segnalando gli errori ad aee; restituisce il numero di errori
        /// rilevati da questa chiamata.
        /// </summary>
        int Controlla(IErrAscoltatoreEsteso aee);
    }
}
