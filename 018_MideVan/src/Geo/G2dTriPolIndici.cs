using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Triangolazione di un poligono semplice per taglio delle orecchie: terne di indici dei
    /// vertici, con i triangoli orientati come il poligono.
    /// </summary>
    public sealed class G2dTriPolIndici
    {
        private List<int> m_ind = new List<int>();

        /// <summary>
        /// Indici dei vertici, tre per triangolo.
        /// </summary>
        public int[] Indici()
        {
            return m_ind.ToArray();
        }

        /// <summary>
        /// Suddivide in triangoli il poligono pol.
        /// </summary>
        /// <returns>Numero dei triangoli.</returns>
        public int Suddividi(G2dPoligono pol)
        {
            int n = pol.NumVertici;
            G2dPunto[] v = new G2dPunto[Math.Max(n, 0)];
            for (int i = 0; i < n; i++)
                v[i] = pol[i];
            m_ind.Clear();
            if (n < 3)
                return 0;
            List<int> r = new List<int>(n);
            for (int i = 0; i < n; i++)
                r.Add(i);
            int ori = G2d.OrientamentoPoli(v, n) < 0 ? -1 : 1;
            int tentativi = 0;
            int k = 0;
            while (r.Count > 3 && tentativi < r.Count)
            {
                int ia = r[(k + r.Count - 1) % r.Count], ib = r[k % r.Count], ic = r[(k + 1) % r.Count];
                if (Orecchio(v, r, ia, ib, ic, ori))
                {
                    m_ind.Add(ia);
                    m_ind.Add(ib);
                    m_ind.Add(ic);
                    r.RemoveAt(k % r.Count);
                    tentativi = 0;
                }
                else
                {
                    k++;
                    tentativi++;
                }
                k %= r.Count;
            }
            // ultimo triangolo (o resto non triangolabile: ventaglio)
            for (int i = 1; i < r.Count - 1; i++)
            {
                m_ind.Add(r[0]);
                m_ind.Add(r[i]);
                m_ind.Add(r[i + 1]);
            }
            return m_ind.Count / 3;
        }

        // vertice convesso ib senza altri vertici interni al triangolo ia-ib-ic
        private static bool Orecchio(IList<G2dPunto> v, List<int> r, int ia, int ib, int ic, int ori)
        {
            if (G2d.OrientamentoTri(v[ia], v[ib], v[ic]) != ori)
                return false;
            foreach (int j in r)
            {
                if (j == ia || j == ib || j == ic)
                    continue;
                if (G2d.OrientamentoTri(v[ia], v[ib], v[j]) * ori >= 0 &&
                    G2d.OrientamentoTri(v[ib], v[ic], v[j]) * ori >= 0 &&
                    G2d.OrientamentoTri(v[ic], v[ia], v[j]) * ori >= 0)
                    return false;
            }
            return true;
        }
    }
}
