using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Insieme di elementi in vettore, nell'ordine in cui sono aggiunti; si passa dove serve un
    /// elenco (IList) di elementi, per esempio i punti di cui calcolare l'inviluppo convesso.
    /// </summary>
    [Serializable]
    public class SDaInsVettore<T> : List<T>
    {
        /// <summary>
        /// Numero di elementi.
        /// </summary>
        public int Numero
        {
            get { return Count; }
        }

        /// <summary>
        /// Accoda l'elemento.
        /// </summary>
        public void Aggiungi(T v)
        {
            Add(v);
        }
    }
}
