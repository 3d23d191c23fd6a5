using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Errore di lettura XML: nel documento manca l'elemento cercato.
    /// </summary>
    [Serializable]
    public class ErrXmlConvElementoMancanteException : XmlException
    {
        public ErrXmlConvElementoMancanteException(string elemento)
            : base(string.Format("Elemento XML \"{0}\" non trovato.", elemento))
        {
        }
    }
}
