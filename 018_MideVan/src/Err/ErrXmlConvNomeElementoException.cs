using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Errore di lettura XML: il lettore non è sull'elemento atteso.
    /// </summary>
    [Serializable]
    public class ErrXmlConvNomeElementoException : XmlException
    {
        public ErrXmlConvNomeElementoException(string atteso, string trovato)
            : base(string.Format("Elemento XML \"{1}\" trovato al posto di \"{0}\".", atteso, trovato))
        {
        }
    }
}
