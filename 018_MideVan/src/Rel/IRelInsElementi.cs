namespace MideVan
{
    /// <summary>
    /// Insieme al quale si possono accodare elementi di contenuto
    /// (la relazione, la copertina o un insieme di elementi).
    /// </summary>
    public interface IRelInsElementi
    {
        /// <summary>
        /// Accoda un elemento; da qui in poi l'elemento appartiene all'insieme.
        /// </summary>
        void Aggiungi(IRelElemento e);
    }
}
