/*
 * Keeps an ordered, growable list of space points and edits it in place. Operations include
 * indexed access, insertion and removal, dropping consecutive duplicates, nearest-point search,
 * rotating the starting index, and translating or transforming every point. Limiti computes a
 * bounding box through G3dRett. Distances come from G3d.DistanzaPuntoPunto2, so tolerances are
 * compared squared. Clone gives a separate list, so later insertions or removals in one set leave
 * the other alone. XML conversion writes one G3dInsPunti element, with each point as a child
 * element handled by G3dPunto.
 */
using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Insieme ordinato di punti nello spazio.
    /// </summary>
    [Serializable]
    public sealed class G3dInsPunti : ICloneable, IXmlConvertibile
    {
        private List<G3dPunto> m_p;

        public G3dInsPunti()
        {
            m_p = new List<G3dPunto>();
        }

        /// <summary>
        /// Fills the set with n entries, each equal to p. A negative n makes the List constructor
        /// throw ArgumentOutOfRangeException.
        /// </summary>
        public G3dInsPunti(int n, G3dPunto p)
        {
            m_p = new List<G3dPunto>(n);
            for (int i = 0; i < n; i++)
                m_p.Add(p);
        }

        public G3dInsPunti(G3dPunto[] v)
            : this(v, 0, v.Length)
        {
        }

        /// <summary>
        /// Copies v[i] through v[i + n - 1]. That range must lie inside v, or the array access
        /// throws.
        /// </summary>
        public G3dInsPunti(G3dPunto[] v, int i, int n)
        {
            m_p = new List<G3dPunto>(n);
            for (int k = i; k < i + n; k++)
                m_p.Add(v[k]);
        }

        /// <summary>
        /// Gives the indexer the name Punto for other .NET languages. C# code still uses brackets.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Punto")]
        public G3dPunto this[int i]
        {
            get { return m_p[i]; }
            set { m_p[i] = value; }
        }

        public int Numero
        {
            get { return m_p.Count; }
        }

        public void Aggiungi(G3dPunto p)
        {
            m_p.Add(p);
        }

        public void Inserisci(G3dPunto p, int i)
        {
            m_p.Insert(i, p);
        }

        public void Elimina(int i)
        {
            m_p.RemoveAt(i);
        }

        // elimina l'ultimo punto
        public void Rimuovi()
        {
            // On an empty set this does nothing, whereas Elimina with a bad index throws from
            // RemoveAt.
            if (m_p.Count > 0)
                m_p.RemoveAt(m_p.Count - 1);
        }

        public void Svuota()
        {
            m_p.Clear();
        }

        public void EliminaConsecutiviUguali()
        {
            // Scans backwards, so a removal never shifts a point that is still to be visited. A
            // run of equal points keeps only its first: A, A, A, B becomes A, B.
            for (int i = m_p.Count - 1; i > 0; i--)
                if (m_p[i].Equals(m_p[i - 1]))
                    m_p.RemoveAt(i);
        }

        public void EliminaConsecutiviUguali(double prec)
        {
            // Each point is compared with its predecessor, which is still in the list. With prec
            // 1, the points 0, 0.6, 1.2 collapse to 0 alone, even though 1.2 lies farther than
            // prec from 0.
            for (int i = m_p.Count - 1; i > 0; i--)
                if (G3d.DistanzaPuntoPunto2(m_p[i], m_p[i - 1]) <= prec * prec)
                    m_p.RemoveAt(i);
        }

        /// <summary>
        /// Punto più vicino a p: indice e distanza quadratica; ind = -1 se l'insieme è vuoto.
        /// </summary>
        public void PuntoVicino(G3dPunto p, ref int ind, ref double d2)
        {
            // These starting values are what an empty set returns. The strict less-than below
            // keeps the lowest index when distances tie.
            ind = -1;
            d2 = double.MaxValue;
            for (int i = 0; i < m_p.Count; i++)
            {
                double d = G3d.DistanzaPuntoPunto2(p, m_p[i]);
                if (d < d2)
                {
                    d2 = d;
                    ind = i;
                }
            }
        }

        /// <summary>
        /// Ruota l'ordine dei punti in modo che il punto di indice ind diventi il primo.
        /// </summary>
        public void TraslaIndiceIniziale(int ind)
        {
            // An index of 0 or outside the list leaves the order unchanged. For example, [A, B, C,
            // D] with ind 2 becomes [C, D, A, B].
            if (ind <= 0 || ind >= m_p.Count)
                return;
            List<G3dPunto> t = m_p.GetRange(ind, m_p.Count - ind);
            t.AddRange(m_p.GetRange(0, ind));
            // m_p is replaced by a new list rather than reordered in place.
            m_p = t;
        }

        public void Trasla(G3dVettore v)
        {
            for (int i = 0; i < m_p.Count; i++)
                m_p[i] = m_p[i] + v;
        }

        public void Trasforma(G3dTrasf t)
        {
            for (int i = 0; i < m_p.Count; i++)
                m_p[i] = t.Trasforma(m_p[i]);
        }

        /// <summary>
        /// Parallelepipedo di ingombro; null se l'insieme è vuoto.
        /// </summary>
        public G3dRett Limiti()
        {
            if (m_p.Count == 0)
                return null;
            // The box starts as the degenerate box at the first point, and Includi widens it for
            // each remaining point.
            G3dRett r = new G3dRett(m_p[0], m_p[0]);
            for (int i = 1; i < m_p.Count; i++)
                r.Includi(m_p[i]);
            return r;
        }

        object ICloneable.Clone()
        {
            return Clone();
        }

        public G3dInsPunti Clone()
        {
            G3dInsPunti c = new G3dInsPunti();
            c.m_p.AddRange(m_p);
            return c;
        }

        public override bool Equals(object obj)
        {
            G3dInsPunti b = obj as G3dInsPunti;
            // Comparison is by position: the same points in a rotated order do not compare equal.
            if (b is null || b.m_p.Count != m_p.Count)
                return false;
            for (int i = 0; i < m_p.Count; i++)
                if (!m_p[i].Equals(b.m_p[i]))
                    return false;
            return true;
        }

        public override int GetHashCode()
        {
            // Only the count feeds the hash. This stays consistent with Equals, since equal sets
            // always have equal counts.
            return m_p.Count;
        }

        #region " IXmlConvertibile "

        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("G3dInsPunti", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            // Each point writes its own child element inside G3dInsPunti.
            foreach (G3dPunto p in m_p)
                p.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "G3dInsPunti")
                throw new ErrXmlConvNomeElementoException("G3dInsPunti", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("G3dInsPunti", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("G3dInsPunti", rdr.Value);
            // Returns from the versione attribute to the element, so that Depth and IsEmptyElement
            // describe the element itself.
            rdr.MoveToElement();
            // Existing points are dropped before reading. If a child fails part-way, the set holds
            // only the points read so far.
            m_p.Clear();
            int d0 = rdr.Depth;
            // IsEmptyElement is read before Read, which moves to the next node. A self-closing
            // element has no end tag, so the method returns right after stepping past it.
            bool vuoto = rdr.IsEmptyElement;
            rdr.Read();
            if (vuoto)
                return;
            // legge gli elementi G3dPunto figli fino alla chiusura dell'elemento
            while (rdr.Depth > d0)
            {
                // Each child element goes to G3dPunto.ConvertiDaXml, which must leave the reader
                // past that child for the loop to advance. Whitespace and other nodes are stepped
                // over with Read.
                if (rdr.NodeType == XmlNodeType.Element)
                {
                    G3dPunto p = G3dPunto.Zero;
                    p.ConvertiDaXml(rdr, ns_uri);
                    m_p.Add(p);
                }
                else
                {
                    rdr.Read();
                }
            }
            // Consumes the closing tag, leaving the caller on the node after the whole set.
            if (rdr.NodeType == XmlNodeType.EndElement)
                rdr.Read();
        }

        public static string NomeElementoXml(string ns_prefix)
        {
            if (string.IsNullOrEmpty(ns_prefix))
                return "G3dInsPunti";
            return ns_prefix + ":G3dInsPunti";
        }

        #endregion
    }
}
