using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Errore di lettura XML: versione del tracciato non riconosciuta.
    /// </summary>
    [Serializable]
    public class ErrXmlConvVersioneException : XmlException
    {
        public ErrXmlConvVersioneException(string elemento, string versione)
            : base(string.Format("Elemento XML \"{0}\": versione \"{1}\" non riconosciuta.", elemento, versione))
        {
        }
    }
}
