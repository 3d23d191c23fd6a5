namespace MideVan
{
    /// <summary>
    /// Ricevitore dell'avanzamento di un'elaborazione, con la gestione della cancellazione.
    /// </summary>
    public interface IMsgAvanzamento
    {
        /// <summary>
        /// Segnala la percentuale di avanzamento completata.
        /// </summary>
        void Avanza(int np);

        /// <summary>
        /// Vero se l'elaborazione ha dato seguito a una richiesta di cancellazione.
        /// </summary>
        bool CancellazioneEffettuata { get; set; }

        /// <summary>
        /// Vero se è stata richiesta la cancellazione dell'elaborazione.
        /// </summary>
        bool CancellazioneRichiesta { get; }
    }
}
