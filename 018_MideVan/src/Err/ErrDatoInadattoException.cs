using System;

namespace MideVan
{
    /// <summary>
    /// Eccezione di dato inadatto all'operazione richiesta (base degli errori di Mat).
    /// </summary>
    [Serializable]
    public class ErrDatoInadattoException : ApplicationException
    {
        public ErrDatoInadattoException(string s)
            : base(s)
        {
        }
    }
}
