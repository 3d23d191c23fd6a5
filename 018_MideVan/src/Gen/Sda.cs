using System;
using System.Collections.Generic;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Funzioni sui vettori: ricerca binaria, ordinamento e traslazione circolare di un tratto.
    /// </summary>
    [StandardModule]
    public static partial class Sda
    {
        /// <summary>
        /// Ricerca binaria di x nel tratto v[i0..i1], ordinato secondo c, partendo dall'indice
        /// im. Restituisce l'indice trovato oppure, se non c'è, il complemento a bit (~) della
        /// posizione in cui inserire x per mantenere l'ordine.
        /// </summary>
        public static int VetRicercaBinaria<T>(IList<T> v, int i0, int i1, int im, T x, IComparer<T> c)
        {
            int lo = i0, hi = i1;
            int mid = Math.Min(Math.Max(im, lo), hi);
            while (lo <= hi)
            {
                int r = c.Compare(v[mid], x);
                if (r == 0)
                    return mid;
                if (r < 0)
                    lo = mid + 1;
                else
                    hi = mid - 1;
                mid = lo + (hi - lo) / 2;
            }
            return ~lo;
        }

        /// <summary>
        /// Ordina in senso crescente secondo c i primi n elementi di v.
        /// </summary>
        public static void VetOrdinaCrescente<T>(IList<T> v, int n, IComparer<T> c)
        {
            List<T> l = new List<T>(n);
            for (int i = 0; i < n; i++)
                l.Add(v[i]);
            // Ordinamento stabile: a parità di chiave resta l'ordine di partenza
            T[] a = l.ToArray();
            int[] ord = new int[n];
            for (int i = 0; i < n; i++)
                ord[i] = i;
            Array.Sort(ord, (p, q) =>
            {
                int r = c.Compare(a[p], a[q]);
                return r != 0 ? r : p.CompareTo(q);
            });
            for (int i = 0; i < n; i++)
                v[i] = a[ord[i]];
        }

        /// <summary>
        /// Trasla circolarmente di d posizioni gli n elementi di v a partire da i0: l'elemento in
        /// i0 + k va in i0 + (k + d) modulo n (con d = -k l'elemento k diventa il primo).
        /// </summary>
        public static void VetTraslaElementi<T>(IList<T> v, int i0, int n, int d)
        {
            if (n <= 0)
                return;
            T[] a = new T[n];
            for (int k = 0; k < n; k++)
                a[k] = v[i0 + k];
            for (int k = 0; k < n; k++)
            {
                int j = (k + d) % n;
                if (j < 0)
                    j += n;
                v[i0 + j] = a[k];
            }
        }
    
        /// <summary>
        /// Nuovo vettore con gli elementi di a seguiti da n elementi con il valore predefinito.
        /// </summary>
        public static T[] ArrayAggiungiCodaN<T>(T[] a, int n)
        {
            T[] r = new T[a.Length + Math.Max(n, 0)];
            Array.Copy(a, r, a.Length);
            return r;
        }

        /// <summary>
        /// Nuovo vettore con gli elementi di a tranne gli n a partire dall'indice i0.
        /// </summary>
        public static T[] ArrayEliminaN<T>(T[] a, int n, int i0)
        {
            n = Math.Max(0, Math.Min(n, a.Length - i0));
            T[] r = new T[a.Length - n];
            Array.Copy(a, 0, r, 0, i0);
            Array.Copy(a, i0 + n, r, i0, a.Length - i0 - n);
            return r;
        }

        /// <summary>
        /// Elimina da v gli elementi uguali (Equals) al precedente, lasciandone uno per ogni
        /// gruppo di elementi consecutivi uguali.
        /// </summary>
        public static void VetEliminaUgualiConsecutivi<T>(IList<T> v)
        {
            for (int i = v.Count - 1; i > 0; i--)
            {
                if (Equals(v[i], v[i - 1]))
                    v.RemoveAt(i);
            }
        }
}
}
