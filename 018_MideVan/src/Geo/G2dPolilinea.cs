using System;

namespace MideVan
{
    /// <summary>
    /// Polilinea aperta: sequenza ordinata di vertici.
    /// </summary>
    [Serializable]
    public sealed class G2dPolilinea : IG2dLinea
    {
        private G2dInsPunti m_v;

        public G2dPolilinea()
        {
            m_v = new G2dInsPunti();
        }

        /// <summary>
        /// Polilinea di n vertici nell'origine.
        /// </summary>
        public G2dPolilinea(int n)
        {
            m_v = new G2dInsPunti(n, G2dPunto.Zero);
        }

        internal G2dInsPunti Vertici
        {
            get { return m_v; }
        }

        [System.Runtime.CompilerServices.IndexerName("Vertice")]
        public G2dPunto this[int i]
        {
            get { return m_v[i]; }
            set { m_v[i] = value; }
        }

        public int NumVertici
        {
            get { return m_v.Numero; }
        }

        public void Svuota()
        {
            m_v.Svuota();
        }

        public void Aggiungi(G2dPunto p)
        {
            m_v.Aggiungi(p);
        }

        public void Aggiungi(double x, double y)
        {
            m_v.Aggiungi(new G2dPunto(x, y));
        }

        public void Inserisci(G2dPunto p, int i)
        {
            m_v.Inserisci(p, i);
        }

        // elimina l'ultimo vertice
        public void Rimuovi()
        {
            m_v.Rimuovi();
        }

        public void Elimina(int i)
        {
            m_v.Elimina(i);
        }

        public void Trasla(G2dVettore v)
        {
            m_v.Trasla(v);
        }

        /// <summary>
        /// Copia della polilinea traslata del vettore v.
        /// </summary>
        public G2dPolilinea Traslato(G2dVettore v)
        {
            G2dPolilinea pl = Clone();
            pl.Trasla(v);
            return pl;
        }

        public void Trasforma(G2dTrasf t)
        {
            m_v.Trasforma(t);
        }

        public G2dRett Limiti()
        {
            return m_v.Limiti();
        }

        public double Lunghezza()
        {
            double l = 0.0;
            for (int i = 1; i < m_v.Numero; i++)
                l += G2d.DistanzaPuntoPunto(m_v[i - 1], m_v[i]);
            return l;
        }

        /// <summary>
        /// Lato più vicino a p: indice del suo primo vertice e distanza quadratica; ind = -1 se
        /// non ci sono lati.
        /// </summary>
        public void LatoVicino(G2dPunto p, ref int ind, ref double d2)
        {
            d2 = double.MaxValue;
            ind = -1;
            for (int i = 0; i <= m_v.Numero - 2; i++)
            {
                double d = G2d.DistanzaPuntoSegmento2(p, m_v[i], m_v[i + 1]);
                if (d < d2)
                {
                    ind = i;
                    d2 = d;
                }
            }
        }

        /// <summary>
        /// Lato più vicino a p (indl) e suo estremo più vicino a p (indv).
        /// </summary>
        public void LatoVicino(G2dPunto p, ref int indl, ref int indv, ref double d2)
        {
            LatoVicino(p, ref indl, ref d2);
            indv = indl;
            if (indl >= 0 && G2d.DistanzaPuntoPunto2(p, m_v[indl]) > G2d.DistanzaPuntoPunto2(p, m_v[indl + 1]))
                indv = indl + 1;
        }

        /// <summary>
        /// Distanza di p dalla polilinea; double.MaxValue se non ci sono lati.
        /// </summary>
        public double Distanza(G2dPunto p)
        {
            double d2 = 0.0;
            int ind = 0;
            LatoVicino(p, ref ind, ref d2);
            if (ind > -1)
                d2 = Math.Sqrt(d2);
            return d2;
        }

        #region " IG2dLinea "

        int IG2dLinea.PcNum
        {
            get { return m_v.Numero; }
        }

        public bool Interseca(G2dPunto p0, G2dPunto p1)
        {
            return Interseca(p0, p1, new G2dInsPunti()) > 0;
        }

        /// <summary>
        /// Intersezioni dei lati con il segmento p0p1, aggiunte a ip; un'intersezione in un
        /// vertice interno è contata una volta sola.
        /// </summary>
        public int Interseca(G2dPunto p0, G2dPunto p1, G2dInsPunti ip)
        {
            int n = 0;
            G2dPunto q0 = G2dPunto.Zero, q1 = G2dPunto.Zero;
            for (int i = 0; i <= m_v.Numero - 2; i++)
            {
                int k = G2d.IntersecaSegmenti(m_v[i], m_v[i + 1], p0, p1, ref q0, ref q1);
                n += AggiungiIntersezioni(i, k, q0, q1, ip);
            }
            return n;
        }

        /// <summary>
        /// Intersezioni dei lati con la retta (pr, vr), o con il raggio da pr se rag è True,
        /// aggiunte a ip.
        /// </summary>
        public int Interseca(G2dPunto pr, G2dVettore vr, G2dInsPunti ip, bool rag = false)
        {
            int n = 0;
            G2dPunto q0 = G2dPunto.Zero, q1 = G2dPunto.Zero;
            for (int i = 0; i <= m_v.Numero - 2; i++)
            {
                int k;
                if (rag)
                {
                    k = G2d.IntersecaSegmentoRaggio(m_v[i], m_v[i + 1], pr, vr, ref q0, ref q1);
                }
                else
                {
                    k = G2d.IntersecaSegmentoRetta(m_v[i], m_v[i + 1], pr, vr, ref q0);
                    k = k > 0 ? 1 : 0;
                }
                n += AggiungiIntersezioni(i, k, q0, q1, ip);
            }
            return n;
        }

        // aggiunge i k punti del lato i, tralasciando il vertice finale dei lati non ultimi,
        // che il lato successivo trova come vertice iniziale
        private int AggiungiIntersezioni(int i, int k, G2dPunto q0, G2dPunto q1, G2dInsPunti ip)
        {
            int n = 0;
            bool ultimo = i == m_v.Numero - 2;
            if (k >= 1 && (ultimo || !q0.Equals(m_v[i + 1])))
            {
                ip.Aggiungi(q0);
                n++;
            }
            if (k == 2 && (ultimo || !q1.Equals(m_v[i + 1])))
            {
                ip.Aggiungi(q1);
                n++;
            }
            return n;
        }

        #endregion

        object ICloneable.Clone()
        {
            return Clone();
        }

        public G2dPolilinea Clone()
        {
            G2dPolilinea p = (G2dPolilinea)MemberwiseClone();
            p.m_v = m_v.Clone();
            return p;
        }
    }
}
