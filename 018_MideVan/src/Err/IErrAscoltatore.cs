namespace MideVan
{
    /// <summary>
    /// Ricevitore delle segnalazioni di errore.
    /// </summary>
    public interface IErrAscoltatore
    {
        /// <summary>
        /// Numero di errori segnalati dall'ultimo azzeramento.
        /// </summary>
        int NumeroErrori { get; }

        /// <summary>
        /// Azzera il conto degli errori.
        /// </summary>
        void AzzeraErrori();

        /// <summary>
        /// Segnala un errore descritto dal testo; senza livello vale Err.LivelloErrore.Errore.
        /// </summary>
        void Errore(string testo, Err.LivelloErrore liv = Err.LivelloErrore.Errore);

        /// <summary>
        /// Segnala un errore con un titolo in alternativa a quello del programma.
        /// </summary>
        void Errore(string testo, string titolo, Err.LivelloErrore liv = Err.LivelloErrore.Errore);
    }
}
