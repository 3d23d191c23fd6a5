using System;

namespace MideVan
{
    /// <summary>
    /// Elemento in linea di un paragrafo, di un titolo o di una cella di tabella:
    /// un testo (RelTesto), un'immagine (RelImmagine) o un a capo (RelACapo).
    /// </summary>
    public interface IRelInlinea : ICloneable, IXmlConvertibile
    {
    }
}
