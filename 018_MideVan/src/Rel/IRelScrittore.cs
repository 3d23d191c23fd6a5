namespace MideVan
{
    /// <summary>
    /// Scrittore di una relazione in un formato di documento.
    /// RelRelazione.Esegui chiama, nell'ordine, PreparaStili, ApriCorpo,
    /// ScriviCopertina (se la copertina non è vuota), un metodo Scrivi* per
    /// ogni elemento nell'ordine di inserimento, e infine ChiudiCorpo.
    /// </summary>
    public interface IRelScrittore
    {
        /// <summary>
        /// Riceve gli stili della relazione prima di qualsiasi contenuto.
        /// </summary>
        void PreparaStili(RelInsStili sti, RelOpzScrittore ops);

        /// <summary>
        /// Apre il corpo del documento.
        /// </summary>
        void ApriCorpo(RelOpzScrittore ops);

        /// <summary>
        /// Scrive la copertina.
        /// </summary>
        void ScriviCopertina(RelCopertina cop, RelOpzScrittore ops);

        /// <summary>
        /// Chiude il corpo e il documento.
        /// </summary>
        void ChiudiCorpo(RelOpzScrittore ops);

        /// <summary>
        /// Scrive un titolo al livello dato (1 = primo livello).
        /// </summary>
        void ScriviTitolo(RelETitolo t, int livello);

        /// <summary>
        /// Scrive un paragrafo.
        /// </summary>
        void ScriviParagrafo(RelEParagrafo p, RelOpzRelazione opr);

        /// <summary>
        /// Scrive una tabella.
        /// </summary>
        void ScriviTabella(RelETabella t, RelOpzRelazione opr);

        /// <summary>
        /// Scrive un'immagine con la sua didascalia.
        /// </summary>
        void ScriviImmagine(RelEImmagine i, RelOpzRelazione opr);
    }
}
