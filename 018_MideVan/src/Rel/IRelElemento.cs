using System;

namespace MideVan
{
    /// <summary>
    /// Elemento di contenuto di una relazione (titolo, paragrafo, tabella,
    /// immagine o insieme di elementi).
    /// </summary>
    public interface IRelElemento : ICloneable, IXmlConvertibile
    {
        /// <summary>
        /// Scrive l'elemento usando lo scrittore indicato.
        /// </summary>
        void Esegui(IRelScrittore s, RelOpzRelazione opr, RelOpzScrittore ops);
    }
}
