using System;

namespace MideVan
{
    /// <summary>
    /// Vettore di interi (per esempio di indici) a cui si aggiungono valori in coda.
    /// </summary>
    [Serializable]
    public class SdaVetInteri : SDaTVector<int>
    {
        /// <summary>
        /// Aggiunge il valore in coda.
        /// </summary>
        public void Aggiungi(int v)
        {
            Add(v);
        }
    }
}
