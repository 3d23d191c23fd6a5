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

        /// <summary>
        /// Valore in posizione i.
        /// </summary>
        public int Elemento(int i)
        {
            return this[i];
        }

        /// <summary>
        /// Dispone i valori in ordine crescente.
        /// </summary>
        public void Ordina()
        {
            int[] v = new int[Numero];
            CopyTo(v, 0);
            Array.Sort(v);
            for (int i = 0; i < v.Length; i++)
                this[i] = v[i];
        }
    }
}
