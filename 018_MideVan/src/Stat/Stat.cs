using System;
using System.Collections.Generic;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Funzioni statistiche sui campioni: creazione, mediana, moda, percentili e raggruppamento
    /// in classi.
    /// </summary>
    [StandardModule]
    public static partial class Stat
    {
        /// <summary>
        /// Crea il campione f(i0), f(i0+1), ..., f(i1).
        /// </summary>
        public static double[] CreaArray(Func<int, double> f, int i0, int i1)
        {
            int n = Math.Max(0, checked(i1 - i0 + 1));
            double[] v = new double[n];
            for (int i = 0; i < n; i++)
                v[i] = f(i0 + i);
            return v;
        }

        /// <summary>
        /// Mediana degli elementi da i0 a i1 del campione ordinato v: il centrale, o la media
        /// dei due centrali se sono in numero pari.
        /// </summary>
        public static double CalcolaMediana(IList<double> v, int i0, int i1)
        {
            return CalcolaPercentile(v, 0.5, i0, i1);
        }

        /// <summary>
        /// Percentile p (0 ≤ p ≤ 1) degli elementi da i0 a i1 del campione ordinato v, con
        /// interpolazione lineare tra elementi adiacenti: 0 dà il minimo, 1 il massimo, 0.5 la
        /// mediana. Un campione vuoto dà NaN.
        /// </summary>
        public static double CalcolaPercentile(IList<double> v, double p, int i0, int i1)
        {
            int n = i1 - i0 + 1;
            if (n <= 0)
                return double.NaN;
            double pos = Math.Min(Math.Max(p, 0.0), 1.0) * (n - 1);
            int k = (int)Math.Floor(pos);
            if (k >= n - 1)
                return v[i1];
            double t = pos - k;
            return v[i0 + k] + t * (v[i0 + k + 1] - v[i0 + k]);
        }

        /// <summary>
        /// Moda del campione f(i0), ..., f(i1): il valore che vi compare più volte; a parità di
        /// presenze vale il primo che si incontra, per cui un campione di valori tutti diversi
        /// ha per moda f(i0).
        /// </summary>
        public static double CalcolaModa(Func<int, double> f, int i0, int i1)
        {
            Dictionary<double, int> nv = new Dictionary<double, int>();
            double moda = double.NaN;
            int nmax = 0;
            for (int i = i0; i <= i1; i++)
            {
                double x = f(i);
                int c;
                nv.TryGetValue(x, out c);
                c++;
                nv[x] = c;
                if (c > nmax)
                {
                    nmax = c;
                    moda = x;
                }
            }
            return moda;
        }

        /// <summary>
        /// Raggruppa il campione in classi di ampiezza ac, con limiti multipli di ac. Se ecv è
        /// vero esclude le classi vuote. Le frequenze relative sono riferite all'intero campione.
        /// </summary>
        public static StatClasse[] Raggruppa(IList<double> v, double ac, bool ecv)
        {
            if (!(ac > 0.0))
                throw new ArgumentOutOfRangeException("ac", "Ampiezza delle classi negativa o nulla.");
            int n = v.Count;
            if (n == 0)
                return new StatClasse[0];
            double xmin = double.PositiveInfinity, xmax = double.NegativeInfinity;
            for (int i = 0; i < n; i++)
            {
                xmin = Math.Min(xmin, v[i]);
                xmax = Math.Max(xmax, v[i]);
            }
            double x0 = Math.Floor(xmin / ac) * ac;
            int ncl = (int)Math.Floor((xmax - x0) / ac) + 1;
            int[] fa = new int[ncl];
            for (int i = 0; i < n; i++)
            {
                int k = (int)Math.Floor((v[i] - x0) / ac);
                fa[Math.Min(Math.Max(k, 0), ncl - 1)]++;
            }
            List<StatClasse> cl = new List<StatClasse>(ncl);
            for (int k = 0; k < ncl; k++)
            {
                if (ecv && fa[k] == 0)
                    continue;
                cl.Add(new StatClasse(x0 + k * ac, x0 + (k + 1) * ac, fa[k], (double)fa[k] / n));
            }
            return cl.ToArray();
        }

        /// <summary>
        /// Raggruppa il campione in ncl classi di uguale ampiezza tra xmin e xmax (l'ultima
        /// comprende xmax); i valori fuori dall'intervallo non sono contati, ma le frequenze
        /// relative sono riferite all'intero campione.
        /// </summary>
        public static StatClasse[] Raggruppa(IList<double> v, double xmin, double xmax, int ncl)
        {
            if (ncl <= 0)
                return new StatClasse[0];
            int n = v.Count;
            double ac = (xmax - xmin) / ncl;
            int[] fa = new int[ncl];
            for (int i = 0; i < n; i++)
            {
                double x = v[i];
                if (x < xmin || x > xmax)
                    continue;
                int k = ac > 0.0 ? (int)Math.Floor((x - xmin) / ac) : 0;
                fa[Math.Min(Math.Max(k, 0), ncl - 1)]++;
            }
            StatClasse[] cl = new StatClasse[ncl];
            for (int k = 0; k < ncl; k++)
                cl[k] = new StatClasse(xmin + k * ac, xmin + (k + 1) * ac, fa[k], n > 0 ? (double)fa[k] / n : 0.0);
            return cl;
        }
    }
}
