using System;
using System.Collections;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Vettore di oggetti con inserimento ed eliminazione per posizione e ricerca binaria, per
    /// tenere insiemi ordinati (per esempio gli stili per nome).
    /// </summary>
    [Serializable]
    public class SDaTVector<T> : ICollection<T>
    {
        private List<T> m_v;

        /// <summary>
        /// Crea un vettore vuoto.
        /// </summary>
        public SDaTVector()
        {
            m_v = new List<T>();
        }

        /// <summary>
        /// Crea un vettore di n posizioni con il valore predefinito di T (null per i
        /// riferimenti), da assegnare poi per indice.
        /// </summary>
        public SDaTVector(int n)
        {
            m_v = new List<T>(n);
            for (int i = 0; i < n; i++)
                m_v.Add(default(T));
        }

        /// <summary>
        /// Numero di elementi.
        /// </summary>
        public int Numero
        {
            get { return m_v.Count; }
        }

        public T this[int i]
        {
            get { return m_v[i]; }
            set { m_v[i] = value; }
        }

        /// <summary>
        /// Inserisce l'elemento in posizione i (i = Numero lo accoda).
        /// </summary>
        public void Inserisci(T v, int i)
        {
            m_v.Insert(i, v);
        }

        /// <summary>
        /// Dispone gli elementi nell'ordine dato dal confronto c.
        /// </summary>
        public void Ordina(IComparer<T> c)
        {
            m_v.Sort(c);
        }

        /// <summary>
        /// Elimina l'elemento in posizione i.
        /// </summary>
        public void Elimina(int i)
        {
            m_v.RemoveAt(i);
        }

        /// <summary>
        /// Elimina tutti gli elementi.
        /// </summary>
        public void Svuota()
        {
            m_v.Clear();
        }

        /// <summary>
        /// Ricerca binaria, su un vettore ordinato, dell'elemento che il comparatore dà uguale
        /// al suo modello. Restituisce l'indice trovato oppure, se non c'è, il complemento a
        /// bit (~) della posizione in cui inserirlo per mantenere l'ordine.
        /// </summary>
        public int RicercaBinaria(Util.IFixedComparer<T> c)
        {
            int i0 = 0;
            int i1 = m_v.Count - 1;
            while (i0 <= i1)
            {
                int im = i0 + (i1 - i0) / 2;
                int r = c.Compare(m_v[im]);
                if (r == 0)
                    return im;
                if (r < 0)
                    i1 = im - 1;
                else
                    i0 = im + 1;
            }
            return ~i0;
        }

        /// <summary>
        /// Ricerca binaria, su un vettore ordinato, dell'elemento uguale a v secondo
        /// l'ordinamento naturale di T; il risultato è come nell'altra forma.
        /// </summary>
        public int RicercaBinaria(T v)
        {
            return RicercaBinaria(new ConfrontoNaturale(v));
        }

        private sealed class ConfrontoNaturale : Util.IFixedComparer<T>
        {
            private T m_mod;

            public ConfrontoNaturale(T mod)
            {
                m_mod = mod;
            }

            public int Compare(T v)
            {
                return Comparer<T>.Default.Compare(m_mod, v);
            }
        }

        #region ICollection

        public int Count
        {
            get { return m_v.Count; }
        }

        bool ICollection<T>.IsReadOnly
        {
            get { return false; }
        }




        public void Add(T item)
        {
            m_v.Add(item);
        }

        public void Clear()
        {
            m_v.Clear();
        }

        public bool Contains(T item)
        {
            return m_v.Contains(item);
        }

        public void CopyTo(T[] array, int arrayIndex)
        {
            m_v.CopyTo(array, arrayIndex);
        }

        public bool Remove(T item)
        {
            return m_v.Remove(item);
        }

        public IEnumerator<T> GetEnumerator()
        {
            return m_v.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return m_v.GetEnumerator();
        }

        #endregion
    }
}
