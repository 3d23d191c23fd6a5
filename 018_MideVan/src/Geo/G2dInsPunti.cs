using System;
using System.Collections;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Insieme ordinato di punti in 2 dimensioni.
    /// </summary>
    [Serializable]
    public sealed class G2dInsPunti : IList<G2dPunto>, ICloneable, IXmlConvertibile
    {
        private List<G2dPunto> m_p;

        #region " New "

        public G2dInsPunti()
        {
            m_p = new List<G2dPunto>();
        }

        /// <summary>
        /// Insieme di n punti tutti uguali a p.
        /// </summary>
        public G2dInsPunti(int n, G2dPunto p)
        {
            m_p = new List<G2dPunto>(n);
            for (int i = 0; i < n; i++)
                m_p.Add(p);
        }

        /// <summary>
        /// Copia di n punti del vettore v a partire dall'indice i.
        /// </summary>
        public G2dInsPunti(G2dPunto[] v, int i, int n)
        {
            m_p = new List<G2dPunto>(n);
            for (int k = i; k < i + n; k++)
                m_p.Add(v[k]);
        }

        /// <summary>
        /// Copia della lista di punti l.
        /// </summary>
        public G2dInsPunti(IList<G2dPunto> l)
        {
            m_p = new List<G2dPunto>(l);
        }

        #endregion

        #region " Accesso "

        [System.Runtime.CompilerServices.IndexerName("Punto")]
        public G2dPunto this[int i]
        {
            get { return m_p[i]; }
            set { m_p[i] = value; }
        }

        public int Numero
        {
            get { return m_p.Count; }
        }

        public void Aggiungi(G2dPunto p)
        {
            m_p.Add(p);
        }

        public void Aggiungi(double x, double y)
        {
            m_p.Add(new G2dPunto(x, y));
        }

        public void Aggiungi(ICollection<G2dPunto> c)
        {
            m_p.AddRange(c);
        }

        public void Inserisci(G2dPunto p, int i)
        {
            m_p.Insert(i, p);
        }

        public void Inserisci(ICollection<G2dPunto> c, int i)
        {
            m_p.InsertRange(i, c);
        }

        public void Elimina(int i)
        {
            m_p.RemoveAt(i);
        }

        // elimina l'ultimo punto
        public void Rimuovi()
        {
            if (m_p.Count > 0)
                m_p.RemoveAt(m_p.Count - 1);
        }

        public void Svuota()
        {
            m_p.Clear();
        }

        #endregion

        #region " Comandi "

        /// <summary>
        /// Elimina i punti consecutivi identici.
        /// </summary>
        public void EliminaConsecutiviUguali()
        {
            for (int i = m_p.Count - 1; i > 0; i--)
                if (m_p[i].Equals(m_p[i - 1]))
                    m_p.RemoveAt(i);
        }

        /// <summary>
        /// Elimina i punti consecutivi con distanza non superiore a prec.
        /// </summary>
        public void EliminaConsecutiviUguali(double prec)
        {
            double prec2 = prec * prec;
            for (int i = m_p.Count - 1; i > 0; i--)
                if (G2d.DistanzaPuntoPunto2(m_p[i], m_p[i - 1]) <= prec2)
                    m_p.RemoveAt(i);
        }

        /// <summary>
        /// Ordina i punti per proiezione crescente lungo la direzione vd.
        /// </summary>
        public void OrdinaDirezioneCres(G2dVettore vd)
        {
            m_p.Sort(new G2dPunto.ConfrontaPerDirezioneCres(vd));
        }

        /// <summary>
        /// Ordina i punti per y crescenti e, a parità di y, per x crescenti.
        /// </summary>
        public void OrdinaYCresXCres()
        {
            m_p.Sort(new G2dPunto.ConfrontaPerYCresXCres());
        }

        public void Trasla(G2dVettore v)
        {
            for (int i = 0; i < m_p.Count; i++)
                m_p[i] = m_p[i] + v;
        }

        /// <summary>
        /// Ruota i punti dell'angolo teta attorno al centro (x0, y0).
        /// </summary>
        public void Ruota(double teta, double x0, double y0)
        {
            G2dTrasf t = new G2dTrasf(teta, x0, y0);
            Trasforma(t);
        }

        public void Trasforma(G2dTrasf t)
        {
            for (int i = 0; i < m_p.Count; i++)
                m_p[i] = t.Trasforma(m_p[i]);
        }

        /// <summary>
        /// Rettangolo di ingombro dei punti; null se l'insieme è vuoto.
        /// </summary>
        public G2dRett Limiti()
        {
            if (m_p.Count == 0)
                return null;
            G2dRett r = new G2dRett(m_p[0], m_p[0]);
            for (int i = 1; i < m_p.Count; i++)
                r.Includi(m_p[i]);
            return r;
        }

        /// <summary>
        /// Punto più vicino a p: indice e distanza quadratica; ind = -1 se l'insieme è vuoto.
        /// </summary>
        public void PuntoVicino(G2dPunto p, ref int ind, ref double d2)
        {
            ind = -1;
            d2 = double.MaxValue;
            for (int i = 0; i < m_p.Count; i++)
            {
                double d = G2d.DistanzaPuntoPunto2(p, m_p[i]);
                if (d < d2)
                {
                    d2 = d;
                    ind = i;
                }
            }
        }

        // Punti estremi nell'intervallo di indici i0..i1 (estremi inclusi): il primo termine
        // del nome è la direzione principale, il secondo quella di scelta a parità.
        public int PuntoInfSin(int i0, int i1) { return PuntoEstremo(i0, i1, 0, -1, -1, -1); }
        public int PuntoInfDes(int i0, int i1) { return PuntoEstremo(i0, i1, 0, -1, 1, 1); }
        public int PuntoSupSin(int i0, int i1) { return PuntoEstremo(i0, i1, 0, 1, -1, -1); }
        public int PuntoSupDes(int i0, int i1) { return PuntoEstremo(i0, i1, 0, 1, 1, 1); }
        public int PuntoSinInf(int i0, int i1) { return PuntoEstremo(i0, i1, -1, 0, -1, -1); }
        public int PuntoSinSup(int i0, int i1) { return PuntoEstremo(i0, i1, -1, 0, 1, 1); }
        public int PuntoDesInf(int i0, int i1) { return PuntoEstremo(i0, i1, 1, 0, -1, -1); }
        public int PuntoDesSup(int i0, int i1) { return PuntoEstremo(i0, i1, 1, 0, 1, 1); }

        /// <summary>
        /// Indice del punto che massimizza (sx * x, sy * y) in ordine: la direzione principale è
        /// quella con segno non nullo; a parità decide il segno s2 sull'altra coordinata.
        /// </summary>
        private int PuntoEstremo(int i0, int i1, int sx, int sy, int s2x, int s2y)
        {
            int ir = -1;
            for (int i = i0; i <= i1; i++)
            {
                if (ir < 0)
                {
                    ir = i;
                    continue;
                }
                double a1 = sx != 0 ? sx * m_p[i].x : sy * m_p[i].y;
                double a0 = sx != 0 ? sx * m_p[ir].x : sy * m_p[ir].y;
                double b1 = sx != 0 ? s2y * m_p[i].y : s2x * m_p[i].x;
                double b0 = sx != 0 ? s2y * m_p[ir].y : s2x * m_p[ir].x;
                if (a1 > a0 || (a1 == a0 && b1 > b0))
                    ir = i;
            }
            return ir;
        }

        /// <summary>
        /// Sposta ciclicamente gli indici dei punti i0..i1 di d posizioni: il punto di indice k
        /// passa all'indice k + d.
        /// </summary>
        public void TraslaIndici(int i0, int i1, int d)
        {
            int n = i1 - i0 + 1;
            if (n <= 1)
                return;
            G2dPunto[] t = new G2dPunto[n];
            for (int k = 0; k < n; k++)
                t[(((k + d) % n) + n) % n] = m_p[i0 + k];
            for (int k = 0; k < n; k++)
                m_p[i0 + k] = t[k];
        }

        #endregion

        #region " IList "

        int IList<G2dPunto>.IndexOf(G2dPunto item) { return m_p.IndexOf(item); }
        void IList<G2dPunto>.Insert(int index, G2dPunto item) { m_p.Insert(index, item); }
        void IList<G2dPunto>.RemoveAt(int index) { m_p.RemoveAt(index); }
        void ICollection<G2dPunto>.Add(G2dPunto item) { m_p.Add(item); }
        void ICollection<G2dPunto>.Clear() { m_p.Clear(); }
        bool ICollection<G2dPunto>.Contains(G2dPunto item) { return m_p.Contains(item); }
        void ICollection<G2dPunto>.CopyTo(G2dPunto[] array, int arrayIndex) { m_p.CopyTo(array, arrayIndex); }
        bool ICollection<G2dPunto>.Remove(G2dPunto item) { return m_p.Remove(item); }
        int ICollection<G2dPunto>.Count { get { return m_p.Count; } }
        bool ICollection<G2dPunto>.IsReadOnly { get { return false; } }
        IEnumerator<G2dPunto> IEnumerable<G2dPunto>.GetEnumerator() { return m_p.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return m_p.GetEnumerator(); }

        #endregion

        #region " ICloneable, Equals "

        object ICloneable.Clone()
        {
            return Clone();
        }

        public G2dInsPunti Clone()
        {
            return new G2dInsPunti(m_p);
        }

        public override bool Equals(object obj)
        {
            G2dInsPunti b = obj as G2dInsPunti;
            if (b is null || b.m_p.Count != m_p.Count)
                return false;
            for (int i = 0; i < m_p.Count; i++)
                if (!m_p[i].Equals(b.m_p[i]))
                    return false;
            return true;
        }

        public override int GetHashCode()
        {
            return m_p.Count;
        }

        #endregion

        #region " IXmlConvertibile "

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("G2dInsPunti", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            foreach (G2dPunto p in m_p)
                p.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "G2dInsPunti")
                throw new ErrXmlConvNomeElementoException("G2dInsPunti", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("G2dInsPunti", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("G2dInsPunti", rdr.Value);
            rdr.MoveToElement();
            m_p.Clear();
            int d0 = rdr.Depth;
            bool vuoto = rdr.IsEmptyElement;
            rdr.Read();
            if (vuoto)
                return;
            // legge gli elementi G2dPunto figli fino alla chiusura dell'elemento
            while (rdr.Depth > d0)
            {
                if (rdr.NodeType == XmlNodeType.Element)
                {
                    G2dPunto p = G2dPunto.Zero;
                    p.ConvertiDaXml(rdr, ns_uri);
                    m_p.Add(p);
                }
                else
                {
                    rdr.Read();
                }
            }
            if (rdr.NodeType == XmlNodeType.EndElement)
                rdr.Read();
        }

        public static string NomeElementoXml(string ns_prefix)
        {
            if (string.IsNullOrEmpty(ns_prefix))
                return "G2dInsPunti";
            return ns_prefix + ":G2dInsPunti";
        }

        #endregion
    }
}
