using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Insieme di valori indicizzati da una chiave e tenuti in ordine di chiave.
    /// </summary>
    [Serializable]
    public class SDaInsMappa<K, V>
    {
        private SortedDictionary<K, V> m_dati;

        public SDaInsMappa()
        {
            m_dati = new SortedDictionary<K, V>();
        }

        /// <summary>
        /// I dati, per le classi derivate.
        /// </summary>
        protected internal SortedDictionary<K, V> Dati
        {
            get { return m_dati; }
        }

        /// <summary>
        /// Numero di valori.
        /// </summary>
        public int Numero
        {
            get { return m_dati.Count; }
        }

        /// <summary>
        /// Valore della chiave; solleva KeyNotFoundException se la chiave non c'è.
        /// </summary>
        public V get_Valore(K k)
        {
            return m_dati[k];
        }

        /// <summary>
        /// Imposta il valore della chiave, aggiungendola se non c'è.
        /// </summary>
        public void set_Valore(K k, V v)
        {
            m_dati[k] = v;
        }

        /// <summary>
        /// Aggiunge il valore con la sua chiave, sostituendo quello che avesse la stessa chiave.
        /// </summary>
        public void Aggiungi(K k, V v)
        {
            m_dati[k] = v;
        }

        /// <summary>
        /// Elimina tutti i valori.
        /// </summary>
        public virtual void Svuota()
        {
            m_dati.Clear();
        }

        /// <summary>
        /// Due insiemi sono uguali se hanno lo stesso numero di valori e le stesse chiavi con
        /// valori uguali.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            SDaInsMappa<K, V> m = obj as SDaInsMappa<K, V>;
            if (m == null)
                return false;
            if (m.m_dati.Count != m_dati.Count)
                return false;
            foreach (KeyValuePair<K, V> kv in m_dati)
            {
                V v;
                if (!m.m_dati.TryGetValue(kv.Key, out v))
                    return false;
                if (!object.Equals(kv.Value, v))
                    return false;
            }
            return true;
        }

        public override int GetHashCode()
        {
            return m_dati.Count;
        }
    }
}
