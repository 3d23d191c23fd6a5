namespace MideVan
{
    /// <summary>
    /// Ricevitore dei messaggi all'utente.
    /// </summary>
    public interface IMsgAscoltatore
    {
        /// <summary>
        /// Segnala un messaggio del tipo dato.
        /// </summary>
        void Messaggio(string testo, Msg.TipoMessaggio tipo);

        /// <summary>
        /// Segnala un messaggio con un titolo in alternativa a quello del programma.
        /// </summary>
        void Messaggio(string testo, string titolo, Msg.TipoMessaggio tipo = Msg.TipoMessaggio.Info);
    }
}
