using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Errore di lettura XML: manca un attributo obbligatorio (o non è al suo posto).
    /// </summary>
    [Serializable]
    public class ErrXmlConvAttributoMancanteException : XmlException
    {
        public ErrXmlConvAttributoMancanteException(string elemento, string attributo)
            : base(string.Format("Elemento XML \"{0}\": manca l'attributo \"{1}\".", elemento, attributo))
        {
        }
    }
}
