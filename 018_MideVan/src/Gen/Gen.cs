using System.Collections.Generic;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Funzioni generiche di servizio: scambio di valori e operatori di confronto basati
    /// sull'ordinamento naturale del tipo (IComparable).
    /// </summary>
    [StandardModule]
    public static partial class Gen
    {
        /// <summary>
        /// Scambia i valori di a e b.
        /// </summary>
        public static void Scambia<T>(ref T a, ref T b)
        {
            T t = a;
            a = b;
            b = t;
        }

        // Un null precede ogni oggetto non null
        private static int Confronta<T>(T a, T b)
        {
            return Comparer<T>.Default.Compare(a, b);
        }

        /// <summary>
        /// Vero se a precede b nell'ordinamento.
        /// </summary>
        public static bool OperatoreMinore<T>(T a, T b)
        {
            return Confronta(a, b) < 0;
        }

        /// <summary>
        /// Vero se a segue b nell'ordinamento.
        /// </summary>
        public static bool OperatoreMaggiore<T>(T a, T b)
        {
            return Confronta(a, b) > 0;
        }

        /// <summary>
        /// Vero se a precede b o ha la stessa posizione nell'ordinamento.
        /// </summary>
        public static bool OperatoreMinoreUguale<T>(T a, T b)
        {
            return Confronta(a, b) <= 0;
        }

        /// <summary>
        /// Vero se a segue b o ha la stessa posizione nell'ordinamento.
        /// </summary>
        public static bool OperatoreMaggioreUguale<T>(T a, T b)
        {
            return Confronta(a, b) >= 0;
        }
    }
}
