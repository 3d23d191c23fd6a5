/*
 * Cuts a closed polygon along a line, given by a point and a direction vector, into separate
 * polygons. A Taglia overload first loads the input into per-vertex records, dropping
 * near-duplicate vertices and recording orientation. CercaIntersezioni then finds where each edge
 * meets the line, sorts those crossings along the line and discards any that cannot be paired.
 * ProcessaVertice walks the ring and jumps from each crossing to its paired crossing, and
 * RegolarizzaPoligoni splits pieces that touch themselves. All steps share the instance's vertex
 * list, intersection list, orientation flag and tolerance, and the results are read through
 * NumeroPoligoni and the indexer.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Classe che implementa un algoritmo per il taglio di un poligono mediante una semiretta
    /// </summary>
    public sealed class G2dTagliaPoligono : ICloneable, IXmlConvertibile
    {
        //*************************************
        //* Dichiarazioni e funzioni inerenti *
        //* a strutture annidate              *
        //*************************************

        // dati di un vertice

        private class DatiVertice : ICloneable, IXmlConvertibile
        {
            // punto di vertice
            private G2dPunto m_pt;

            // vertice processato
            private bool m_vp;

            // vertice intersecato
            private bool m_li;

            // punto di intersezione
            private G2dPunto m_pi;

            //* costruttori
            public DatiVertice() : this(G2dPunto.Zero, false)
            {
            }
            /// <summary>
            /// Builds the record for one polygon vertex. The intersection flag and point describe
            /// the edge that starts at this vertex and leads to the next one; they stay false and
            /// zero until CercaIntersezioni fills them. vp is the processed flag that
            /// ProcessaVertice uses so that the same piece is not traced twice.
            /// </summary>
            internal DatiVertice(G2dPunto pt, bool vp)
            {
                m_pt = pt;
                m_vp = vp;
                m_li = false;
                m_pi = G2dPunto.Zero;
            }
            /// <summary>
            /// Copy constructor used by Clone; all four fields are taken over, so the clone's flags
            /// change independently of the original's.
            /// </summary>
            internal DatiVertice(DatiVertice d)
            {
                m_pt = d.m_pt;
                m_vp = d.m_vp;
                m_li = d.m_li;
                m_pi = d.m_pi;
            }

            //* proprietà
            internal G2dPunto Vertice
            {
                get { return m_pt; }
                set { m_pt = value; }
            }
            /// <summary>
            /// Set by ProcessaVertice once the vertex has been placed in an output piece, and reset
            /// by Taglia before each cut.
            /// </summary>
            internal bool Processato
            {
                get { return m_vp; }
                set { m_vp = value; }
            }
            /// <summary>
            /// True when the edge from this vertex to the next one keeps a usable crossing with the
            /// cutting line; the crossing point is then held in Intersezione.
            /// </summary>
            internal bool Intersecato
            {
                get { return m_li; }
                set { m_li = value; }
            }
            internal G2dPunto Intersezione
            {
                get { return m_pi; }
                set { m_pi = value; }
            }

            //* funzioni
            object ICloneable.Clone()
            {
                return Clone();
            }
            public DatiVertice Clone()
            {
                return new DatiVertice(this);
            }

            //* supporto operatori
            public override bool Equals(object obj)
            {
                // confronto nothing object
                if (obj == null)
                {
                    return false;
                }

                // confronto type
                if (!(obj is DatiVertice))
                {
                    return false;
                }

                // confronto dati
                DatiVertice t = (DatiVertice)obj;
                // Equality is field by field: vertex, processed flag, intersection flag and
                // intersection point must all match. The outer Equals reaches this through
                // object.Equals.
                if (!m_pt.Equals(t.m_pt))
                {
                    return false;
                }
                if (m_vp != t.m_vp)
                {
                    return false;
                }
                if (m_li != t.m_li)
                {
                    return false;
                }
                if (!m_pi.Equals(t.m_pi))
                {
                    return false;
                }
                return true;
            }
            /// <summary>
            /// A null left operand equals only a null right operand.
            /// </summary>
            public static bool operator ==(DatiVertice a, DatiVertice b)
            {
                // controllo nothing
                if ((object)a == null)
                {
                    return (object)b == null;
                }

                // ritorno confronto
                return a.Equals(b);
            }
            public static bool operator !=(DatiVertice a, DatiVertice b)
            {
                return !(a == b);
            }

            //* serializzazione xml
            public void ConvertiInXml(XmlWriter wrt, string ns_uri)
            {
                // Writes one element with the version and the two flags as attributes, then the
                // vertex point and the intersection point as child elements in that order, which
                // is the order ConvertiDaXml expects.
                wrt.WriteStartElement("G2dTagliaPoligono_DatiVertice", ns_uri);
                wrt.WriteAttributeString("versione", ns_uri, "1.0");
                wrt.WriteAttributeString("vp", ns_uri, XmlConvert.ToString(m_vp));
                wrt.WriteAttributeString("li", ns_uri, XmlConvert.ToString(m_li));
                m_pt.ConvertiInXml(wrt, ns_uri);
                m_pi.ConvertiInXml(wrt, ns_uri);
                wrt.WriteEndElement();
            }
            public void ConvertiDaXml(XmlReader rdr, string ns_uri)
            {
                // verifica di essere posizionati sul nodo corretto
                if (!(rdr.NodeType == XmlNodeType.Element && rdr.LocalName == "G2dTagliaPoligono_DatiVertice"))
                {
                    // The reader must sit on this element's start tag; anything else is rejected
                    // before any field changes.
                    throw new ErrXmlConvNomeElementoException("G2dTagliaPoligono_DatiVertice", rdr.LocalName);
                }

                // posizionamento su primo attributo e verifica versione
                if (rdr.MoveToFirstAttribute() == false || rdr.LocalName != "versione")
                {
                    // versione must be the first attribute, not merely present, and only "1.0" is
                    // accepted below.
                    throw new ErrXmlConvAttributoMancanteException("G2dTagliaPoligono_DatiVertice", "versione");
                }
                switch (rdr.Value)
                {
                    case "1.0":
                        // numero versione corretto
                        break;
                    default:
                        throw new ErrXmlConvVersioneException("G2dTagliaPoligono_DatiVertice", rdr.Value);
                }

                // lettura attributi
                do
                {
                    // Walks every attribute, including versione again, but reads only vp and li;
                    // unknown attributes are ignored and missing ones keep their current values.
                    switch (rdr.LocalName)
                    {
                        case "vp":
                            m_vp = XmlConvert.ToBoolean(rdr.Value);
                            break;
                        case "li":
                            m_li = XmlConvert.ToBoolean(rdr.Value);
                            break;
                    }
                } while (rdr.MoveToNextAttribute());
                // Returns to the element node so its depth can be recorded; any later node at that
                // depth or shallower means the element has ended.
                rdr.MoveToElement();
                int d = rdr.Depth;
                rdr.Read();

                // verifica non profondità iniziale
                if (rdr.Depth <= d)
                {
                    // An empty element, or one whose next node is its end tag, stops here and
                    // leaves both point fields as they were.
                    return;
                }

                // posizionamento su elemento
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    // posizionamento avanti di un nodo
                    rdr.Read();

                    // verifica fine
                    if (rdr.Depth <= d)
                    {
                        return;
                    }
                }

                // lettura punti
                m_pt.ConvertiDaXml(rdr, ns_uri);
                // Skips whitespace and other non-element nodes up to the second child; if the
                // element closes first, the intersection point keeps its prior value.
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                    {
                        return;
                    }
                }
                m_pi.ConvertiDaXml(rdr, ns_uri);

                // uscita da elemento
                XmlConv.XmlEsciDaElemento(rdr, d);
            }
            /// <summary>
            /// Element name used in XML, prefixed when a namespace prefix is given; for example,
            /// prefix "mv" yields "mv:G2dTagliaPoligono_DatiVertice".
            /// </summary>
            public static string NomeElementoXml(string ns_prefix)
            {
                if (string.IsNullOrEmpty(ns_prefix))
                {
                    return "G2dTagliaPoligono_DatiVertice";
                }
                else
                {
                    return ns_prefix + ":G2dTagliaPoligono_DatiVertice";
                }
            }
        }

        // dati di una intersezione

        private class DatiIntersezione : ICloneable, IXmlConvertibile
        {
            // indice polilinea per la quale è stata calcolata
            private int m_in;

            // punto di intersezione
            private G2dPunto m_pi;

            //* costruttori
            public DatiIntersezione() : this(0, G2dPunto.Zero)
            {
            }
            /// <summary>
            /// One entry of the crossing list. ind is the index in m_lv of the vertex whose
            /// outgoing edge produced the crossing, and pi is the crossing point. The index ties
            /// the entry back to the vertex list it was built from, so it is meaningful only for
            /// that list.
            /// </summary>
            internal DatiIntersezione(int ind, G2dPunto pi)
            {
                m_in = ind;
                m_pi = pi;
            }
            internal DatiIntersezione(DatiIntersezione d)
            {
                m_in = d.m_in;
                m_pi = d.m_pi;
            }

            //* proprietà
            internal int Indice
            {
                get { return m_in; }
                set { m_in = value; }
            }
            internal G2dPunto Intersezione
            {
                get { return m_pi; }
                set { m_pi = value; }
            }

            //* funzioni
            object ICloneable.Clone()
            {
                return Clone();
            }
            public DatiIntersezione Clone()
            {
                return new DatiIntersezione(this);
            }

            //* supporto operatori
            public override bool Equals(object obj)
            {
                // confronto nothing object
                if (obj == null)
                {
                    return false;
                }

                // confronto type
                if (!(obj is DatiIntersezione))
                {
                    return false;
                }

                // confronto dati
                DatiIntersezione t = (DatiIntersezione)obj;
                // Two entries are equal when both the crossing point and the vertex index match.
                if (!m_pi.Equals(t.m_pi))
                {
                    return false;
                }
                if (m_in != t.m_in)
                {
                    return false;
                }
                return true;
            }
            public static bool operator ==(DatiIntersezione a, DatiIntersezione b)
            {
                // controllo nothing
                if ((object)a == null)
                {
                    return (object)b == null;
                }

                // ritorno confronto
                return a.Equals(b);
            }
            public static bool operator !=(DatiIntersezione a, DatiIntersezione b)
            {
                return !(a == b);
            }

            //* serializzazione xml
            public void ConvertiInXml(XmlWriter wrt, string ns_uri)
            {
                // Writes the vertex index as the "in" attribute and the crossing point as the only
                // child element.
                wrt.WriteStartElement("G2dTagliaPoligono_DatiIntersezione", ns_uri);
                wrt.WriteAttributeString("versione", ns_uri, "1.0");
                wrt.WriteAttributeString("in", ns_uri, XmlConvert.ToString(m_in));
                m_pi.ConvertiInXml(wrt, ns_uri);
                wrt.WriteEndElement();
            }
            public void ConvertiDaXml(XmlReader rdr, string ns_uri)
            {
                // verifica di essere posizionati sul nodo corretto
                if (!(rdr.NodeType == XmlNodeType.Element && rdr.LocalName == "G2dTagliaPoligono_DatiIntersezione"))
                {
                    throw new ErrXmlConvNomeElementoException("G2dTagliaPoligono_DatiIntersezione", rdr.LocalName);
                }

                // posizionamento su primo attributo e verifica versione
                if (rdr.MoveToFirstAttribute() == false || rdr.LocalName != "versione")
                {
                    throw new ErrXmlConvAttributoMancanteException("G2dTagliaPoligono_DatiIntersezione", "versione");
                }
                switch (rdr.Value)
                {
                    case "1.0":
                        // numero versione corretto
                        break;
                    default:
                        throw new ErrXmlConvVersioneException("G2dTagliaPoligono_DatiIntersezione", rdr.Value);
                }

                // lettura attributi
                do
                {
                    // Only "in" is read; if it is missing, the index keeps its current value.
                    switch (rdr.LocalName)
                    {
                        case "in":
                            m_in = XmlConvert.ToInt32(rdr.Value);
                            break;
                    }
                } while (rdr.MoveToNextAttribute());
                rdr.MoveToElement();
                int d = rdr.Depth;
                rdr.Read();

                // verifica non profondità iniziale
                if (rdr.Depth <= d)
                {
                    // Without child nodes the crossing point is left unchanged.
                    return;
                }

                // posizionamento su elemento
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    // posizionamento avanti di un nodo
                    rdr.Read();

                    // verifica fine
                    if (rdr.Depth <= d)
                    {
                        return;
                    }
                }

                // lettura punto
                m_pi.ConvertiDaXml(rdr, ns_uri);

                // uscita da elemento
                XmlConv.XmlEsciDaElemento(rdr, d);
            }
            public static string NomeElementoXml(string ns_prefix)
            {
                if (string.IsNullOrEmpty(ns_prefix))
                {
                    return "G2dTagliaPoligono_DatiIntersezione";
                }
                else
                {
                    return ns_prefix + ":G2dTagliaPoligono_DatiIntersezione";
                }
            }
        }

        // comparatore di intersezioni per direzione

        private class ConfrontaIntersezionePerDirezione : IComparer, IComparer<DatiIntersezione>
        {
            // vettore di direzione
            private G2dVettore m_vd;

            //* costruttori
            internal ConfrontaIntersezionePerDirezione(G2dVettore vd)
            {
                // Stores the cutting direction. Compare orders crossings by their dot product with
                // it, which places points lying on the line in order along that direction. Example
                // with direction (1, 0): the points (3, 0) and (1, 0) project to 3 and 1, so (1,
                // 0) sorts first.
                m_vd = vd;
            }

            //* funzioni
            internal int Compare(object a, object b)
            {
                // confronto nothing object
                if (a == null && b == null)
                {
                    return 0;
                }
                // A null entry sorts after any non-null one, and two nulls count as equal.
                if (a == null)
                {
                    return 1;
                }
                if (b == null)
                {
                    return -1;
                }

                // conversione ed ordinamento
                DatiIntersezione da = (DatiIntersezione)a;
                DatiIntersezione db = (DatiIntersezione)b;
                // Non-null arguments must be DatiIntersezione; the casts above throw
                // InvalidCastException for any other type.
                return Compare(da, db);
            }

            //* funzioni
            int IComparer.Compare(object a, object b)
            {
                return Compare(a, b);
            }
            internal int Compare(DatiIntersezione a, DatiIntersezione b)
            {
                // Projection of each point onto the direction vector. The vector need not be unit
                // length, because scaling it by a positive factor scales every projection alike
                // and keeps their order.
                double na = a.Intersezione.x * m_vd.u + a.Intersezione.y * m_vd.v;
                double nb = b.Intersezione.x * m_vd.u + b.Intersezione.y * m_vd.v;
                if (na < nb)
                {
                    return -1;
                }
                if (na > nb)
                {
                    return 1;
                }
                // Equal projections compare as 0; List.Sort is not stable, so such entries may end
                // up in either order.
                return 0;
            }
            int IComparer<DatiIntersezione>.Compare(DatiIntersezione a, DatiIntersezione b)
            {
                return Compare(a, b);
            }
        }

        //************************
        //* Dichiarazione dati   *
        //************************

        // orientamento antiorario del poligono
        private bool m_aor;

        // lista dei dati dei vertici
        private List<DatiVertice> m_lv;

        // retta di intersezione
        private G2dPunto m_rtp;
        /// <summary>
        /// Cutting line: m_rtp is a point on it and m_rtv is its direction. Taglia sets both, and
        /// m_rtv also sets the sort order of m_li.
        /// </summary>
        private G2dVettore m_rtv;

        // precisione di calcolo
        private double m_prec;

        // lista delle intersezioni con i segmenti
        private List<DatiIntersezione> m_li;

        // lista poligoni risultanti
        private List<G2dPoligono> m_lp;

        //************************
        //* Costruzione          *
        //************************

        public G2dTagliaPoligono()
        {
            // Starts an empty cutter: with no vertices, Taglia(rtp, rtv) yields no polygons until
            // an overload that takes a polygon is used. The tolerance defaults to 1e-08, and the
            // distance tests compare against m_prec * m_prec, which is 1e-16 here.
            m_aor = true;
            m_lv = new List<DatiVertice>();
            m_rtp = G2dPunto.Zero;
            m_rtv = G2dVettore.Zero;
            m_prec = 1e-08;
            m_li = new List<DatiIntersezione>();
            m_lp = new List<G2dPoligono>();
        }

        /// <summary>
        /// Deep copy for Clone: every vertex record, crossing entry and result polygon is cloned,
        /// so running Taglia on the copy leaves the original's lists untouched.
        /// </summary>
        private G2dTagliaPoligono(G2dTagliaPoligono tp)
        {
            m_aor = tp.m_aor;
            m_lv = new List<DatiVertice>(tp.m_lv.Count);
            for (int a = 0; a <= tp.m_lv.Count - 1; a++)
            {
                m_lv.Add(tp.m_lv[a].Clone());
            }
            m_rtp = tp.m_rtp;
            m_rtv = tp.m_rtv;
            m_prec = tp.m_prec;
            m_li = new List<DatiIntersezione>(tp.m_li.Count);
            for (int a = 0; a <= tp.m_li.Count - 1; a++)
            {
                m_li.Add(tp.m_li[a].Clone());
            }
            m_lp = new List<G2dPoligono>(tp.m_lp.Count);
            for (int a = 0; a <= tp.m_lp.Count - 1; a++)
            {
                m_lp.Add(tp.m_lp[a].Clone());
            }
        }

        //************************
        //* Proprietà            *
        //************************

        // precisione di calcolo
        public double PrecisioneDiCalcolo
        {
            // Tolerance for merging close points, for recognising crossings at vertices and for
            // splitting touching pieces. It is also read while input vertices are loaded, so set
            // it before calling a Taglia overload that takes a polygon.
            get { return m_prec; }
            set { m_prec = value; }
        }

        // numero di poligoni creati
        public int NumeroPoligoni
        {
            // Zero after a cut that found no pairable crossings, for example when the line misses
            // the polygon; the input polygon is never copied into the results.
            get { return m_lp.Count; }
        }

        // poligono

        [System.Runtime.CompilerServices.IndexerName("Poligono")]
        public G2dPoligono this[int ind]
        {
            // Index into the pieces from the last cut, from 0 to NumeroPoligoni - 1; List throws
            // ArgumentOutOfRangeException outside that range. IndexerName exposes it as Poligono
            // to languages that use named indexers.
            get { return m_lp[ind]; }
        }

        //************************
        //* Funzioni             *
        //************************

        // funzioni con poligono chiuso

        public void Taglia(G2dPoligono pol, G2dPunto rtp, G2dVettore rtv)
        {
            // impostazione poligono
            ImpostaPoligono(pol);
            // taglio
            Taglia(rtp, rtv);
        }
        /// <summary>
        /// Each overload that takes a polygon replaces the stored vertex list and orientation and
        /// then cuts; the overloads differ only in how the orientation is obtained.
        /// </summary>
        public void Taglia(G2dPolilinea pol, G2dPunto rtp, G2dVettore rtv)
        {
            // impostazione poligono
            ImpostaPoligono(pol);
            // taglio
            Taglia(rtp, rtv);
        }
        public void Taglia(IList<G2dPunto> pol, G2dPunto rtp, G2dVettore rtv)
        {
            // impostazione poligono
            ImpostaPoligono(pol);
            // taglio
            Taglia(rtp, rtv);
        }
        /// <summary>
        /// Cuts the vertices loaded by the last ImpostaPoligono call, so it can be called again
        /// with another line on the same polygon. Earlier results are cleared first, so every early
        /// return leaves NumeroPoligoni at zero.
        /// </summary>
        public void Taglia(G2dPunto rtp, G2dVettore rtv)
        {
            // pulizia prec taglio
            m_li.Clear();
            m_lp.Clear();

            // verifica numero vertici
            if (m_lv.Count < 3)
            {
                // Fewer than three vertices enclose no area; this can also happen after
                // near-duplicate vertices were dropped during loading.
                return;
            }

            // retta di taglio
            m_rtp = rtp;
            m_rtv = rtv;

            // pre-elaborazione vertici
            for (int a = 0; a <= m_lv.Count - 1; a++)
            {
                // Flags from a previous cut must be cleared, or ProcessaVertice would skip
                // vertices used last time.
                m_lv[a].Processato = false;
                m_lv[a].Intersecato = false;
            }

            // ricerca intersezioni in modo da stabilire se esiste intersezione
            if (CercaIntersezioni() <= 1)
            {
                // CercaIntersezioni reports 0 when the count is odd, so this also stops when the
                // crossings cannot all be paired; a single crossing is refused as well.
                return;
            }

            // processamento vertici
            for (int a = 0; a <= m_lv.Count - 1; a++)
            {
                // Each call that starts at an unprocessed vertex traces one closed piece, and
                // vertices already placed in a piece are skipped, so the loop yields one polygon
                // per region rather than one per vertex.
                ProcessaVertice(a);
            }

            // regolarizzazione poligoni
            RegolarizzaPoligoni();
        }

        // funzioni di supporto

        private int VerticeSuccessivo(int ind)
        {
            // Ring indexing in which the last vertex wraps to 0; with 5 vertices, index 4 gives 0.
            return (ind + 1) % m_lv.Count;
        }

        /// <summary>
        /// Same wrap for a ring of nver vertices, used on result polygons in RegolarizzaPoligoni.
        /// </summary>
        private static int VerticeSuccessivo(int ind, int nver)
        {
            return (ind + 1) % nver;
        }

        private int VerticePrecedente(int ind)
        {
            // Index 0 wraps to the last vertex, so with 5 vertices 0 gives 4.
            if (ind == 0)
            {
                return m_lv.Count - 1;
            }
            else
            {
                return ind - 1;
            }
        }

        private static int VerticePrecedente(int ind, int nver)
        {
            if (ind == 0)
            {
                return nver - 1;
            }
            else
            {
                return ind - 1;
            }
        }

        /// <summary>
        /// True when the edge starting at ind keeps a crossing and that crossing lies within the
        /// tolerance of ind's own vertex, so the line passes through the start of the edge.
        /// </summary>
        private bool IntersezioneVertice0(int ind)
        {
            // verifica intersecazione
            if (!m_lv[ind].Intersecato)
            {
                return false;
            }

            // verifica vertice coincide con intersezione
            double di = G2d.DistanzaPuntoPunto2(m_lv[ind].Intersezione, m_lv[ind].Vertice);
            double pt = m_prec * m_prec;
            if (di <= pt)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// True when the crossing of the edge at ind lies on the next vertex and the next vertex's
        /// edge is also flagged. The same point was then found twice, once at the end of one edge
        /// and once on the following edge.
        /// </summary>
        private bool IntersezioneVertice1(int ind)
        {
            // verifica intersecazione
            if (!m_lv[ind].Intersecato)
            {
                return false;
            }

            // verifica se vertice successivo è intersecato
            int ivs = VerticeSuccessivo(ind);
            if (m_lv[ivs].Intersecato)
            {
                double di = G2d.DistanzaPuntoPunto2(m_lv[ind].Intersezione, m_lv[ivs].Vertice);
                double pt = m_prec * m_prec;
                if (di <= pt)
                {
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Takes the orientation from the polygon and copies its vertices, dropping any vertex that
        /// lies within the tolerance of the one after it. The last vertex is compared with the
        /// first, so the ring A, B, C, A' with A' equal to A drops A' and keeps three vertices.
        /// </summary>
        private void ImpostaPoligono(G2dPoligono pol)
        {
            // impostazione orientamento
            m_aor = pol.Antiorario;

            // impostazione lista
            m_lv = new List<DatiVertice>(pol.NumVertici);
            for (int a = 0; a <= pol.NumVertici - 1; a++)
            {
                // vertice successivo
                int avs = 0;
                // The next index wraps to 0 for the last vertex, so the closing edge is checked
                // too.
                if (a < pol.NumVertici - 1)
                {
                    avs = a + 1;
                }
                double d = G2d.DistanzaPuntoPunto2(pol[a], pol[avs]);
                double pt = m_prec * m_prec;
                if (d <= pt)
                {
                    // vertice successivo molto in prossimità, salta
                    continue;
                }
                m_lv.Add(new DatiVertice(pol[a], false));
            }
        }
        /// <summary>
        /// Orientation comes from the sign of G2d.OrientamentoPoli over all vertices: a positive
        /// value sets the anticlockwise flag, and zero or negative clears it. The vertex list is
        /// rebuilt with the same near-duplicate rule as above.
        /// </summary>
        private void ImpostaPoligono(G2dPolilinea pol)
        {
            // orientamento
            m_aor = (G2d.OrientamentoPoli(pol, pol.NumVertici) > 0);

            // impostazione lista
            m_lv = new List<DatiVertice>(pol.NumVertici);
            for (int a = 0; a <= pol.NumVertici - 1; a++)
            {
                // vertice successivo
                int avs = 0;
                if (a < pol.NumVertici - 1)
                {
                    avs = a + 1;
                }
                double d = G2d.DistanzaPuntoPunto2(pol[a], pol[avs]);
                double pt = m_prec * m_prec;
                if (d <= pt)
                {
                    // vertice successivo molto in prossimità, salta
                    continue;
                }
                m_lv.Add(new DatiVertice(pol[a], false));
            }
        }
        /// <summary>
        /// Same as the polyline version, for a plain list of points; the previous vertex list is
        /// discarded.
        /// </summary>
        private void ImpostaPoligono(IList<G2dPunto> pol)
        {
            // orientamento
            m_aor = (G2d.OrientamentoPoli(pol, pol.Count) > 0);

            // impostazione lista
            m_lv = new List<DatiVertice>(pol.Count);
            for (int a = 0; a <= pol.Count - 1; a++)
            {
                // vertice successivo
                int avs = 0;
                if (a < pol.Count - 1)
                {
                    avs = a + 1;
                }
                double d = G2d.DistanzaPuntoPunto2(pol[a], pol[avs]);
                double pt = m_prec * m_prec;
                if (d <= pt)
                {
                    // vertice successivo molto in prossimità, salta
                    continue;
                }
                m_lv.Add(new DatiVertice(pol[a], false));
            }
        }
        /// <summary>
        /// Fills m_li with the usable crossings of the edges with the cutting line and returns how
        /// many there are, or 0 when there are none or the count is odd. The passes run in order
        /// and each depends on the one before: find crossings per edge, drop points found twice at
        /// shared vertices, list the crossings, sort them along the line, then drop those that
        /// cannot be paired. ni tracks the flagged edges and equals m_li.Count from the third pass
        /// on.
        /// </summary>
        private int CercaIntersezioni()
        {
            // primo passaggio: calcolo intersezioni e inserimento nella lista
            int ni = 0;
            G2dPunto pi = default(G2dPunto);
            for (int a = 0; a <= m_lv.Count - 1; a++)
            {
                // vertici semirette
                G2dPunto va = m_lv[a].Vertice;
                int aa = VerticeSuccessivo(a);
                G2dPunto vb = m_lv[aa].Vertice;

                // intersezione
                int li;
                // Each edge a -> a+1 is tested, including the closing edge from the last vertex to
                // the first.
                li = G2d.IntersecaSegmentoRetta(va, vb, m_rtp, m_rtv, ref pi, m_prec);
                switch (li)
                {
                    case 1:
                        // intersezione singola
                        // aggiorno dati vertice
                        m_lv[a].Intersecato = true;
                        m_lv[a].Intersezione = pi;
                        // incremento contatore
                        ni += 1;
                        break;
                    // Result 2 is stored as the edge's own start vertex rather than the computed
                    // point, so IntersezioneVertice0 later finds a zero distance for it.
                    case 2:
                        // intersezione su vertice
                        // aggiorno dati vertice
                        m_lv[a].Intersecato = true;
                        m_lv[a].Intersezione = m_lv[a].Vertice;
                        // incremento contatore
                        ni += 1;
                        break;
                    // Any other result clears the flag, which also discards crossings left over
                    // from an earlier cut.
                    default:
                        // nessuna intersezione
                        // azzeramento valori
                        m_lv[a].Intersecato = false;
                        m_lv[a].Intersezione = G2dPunto.Zero;
                        break;
                }
            }

            // verifica numero intersezioni
            if (ni <= 0)
            {
                return 0;
            }

            // secondo passaggio: eliminazione primo vertice successivo su intersezione
            for (int a = 0; a <= m_lv.Count - 1; a++)
            {
                // When edges a and a+1 both report the point at vertex a+1, the copy on edge a is
                // removed so that point is counted once. Example: a line through vertex 2 that
                // edges 1 and 2 both report keeps its crossing only on edge 2.
                if (IntersezioneVertice1(a))
                {
                    // aggiorno dati poligono
                    m_lv[a].Intersecato = false;
                    m_lv[a].Intersezione = G2dPunto.Zero;
                    ni -= 1;
                }
            }

            // terzo passaggio: creazione lista intersezioni
            for (int a = 0; a <= m_lv.Count - 1; a++)
            {
                // Entries are added in vertex order; Indice ties each one back to its edge.
                if (m_lv[a].Intersecato)
                {
                    // aggiungo in lista intersezioni
                    m_li.Add(new DatiIntersezione(a, m_lv[a].Intersezione));
                }
            }

            // quarto passaggio: ordinamento intersezioni
            m_li.Sort((IComparer<DatiIntersezione>)new ConfrontaIntersezionePerDirezione(m_rtv));

            // quinto passaggio: verifica intersezioni
            int i = 0;
            // The crossings are now sorted along the line, so neighbours in m_li are consecutive
            // points on it. Each entry is checked against its neighbours. An invalid entry is
            // removed and the same position is checked again without advancing, and later checks
            // see the shortened list.
            while (i < m_li.Count)
            {
                if (!VerificaIntersezione(i))
                {
                    // aggiorno poligono
                    m_lv[m_li[i].Indice].Intersecato = false;
                    m_lv[m_li[i].Indice].Intersezione = G2dPunto.Zero;

                    // rimuovo da lista delle intersezioni
                    m_li.RemoveAt(i);

                    // decremento contatore
                    ni -= 1;
                    continue;
                }

                i += 1;
            }

            // verifica numero intersezioni
            if (ni % 2 > 0)
            {
                // An odd number of crossings cannot be split into pairs, so the cut is abandoned
                // by reporting zero.
                return 0;
            }

            // ritorno numero intersezioni
            return ni;
        }

        /// <summary>
        /// Given a vertex whose edge keeps a crossing, returns the vertex index of the crossing it
        /// pairs with, or -1. The partner is always a neighbour in the sorted list. Each end of the
        /// list has only one neighbour, and an inner entry picks the neighbour whose orientation
        /// test agrees with the polygon's orientation.
        /// </summary>
        private int CercaIntersezioneSuccessiva(int ind)
        {
            // ricerca intersezione corrente
            int i = -1;
            for (int a = 0; a <= m_li.Count - 1; a++)
            {
                if (m_li[a].Indice == ind)
                {
                    i = a;
                    break;
                }
            }
            // A vertex with no entry in m_li has no partner.
            if (i < 0)
            {
                return -1;
            }

            // ritorno valori estremi lista
            if (i == 0)
            {
                // With a single crossing, the first entry has no neighbour.
                if (m_li.Count < 2)
                {
                    return -1;
                }
                return m_li[1].Indice;
            }
            else if (i == m_li.Count - 1)
            {
                if (m_li.Count < 2)
                {
                    return -1;
                }
                return m_li[m_li.Count - 2].Indice;
            }

            // orientamenti possibili
            int oi = OrientamentoIntersezione(i, i - 1);
            // oi and oj are the orientation signs for each neighbour, and a partner is chosen only
            // when they differ. The neighbour whose sign matches m_aor wins: positive for
            // anticlockwise, negative for clockwise. Example: with m_aor true, oi = -1 and oj = 1,
            // the entry after i is returned. Equal signs, or a zero paired with a wrong sign, fall
            // through to -1.
            int oj = OrientamentoIntersezione(i, i + 1);
            if (oi != oj)
            {
                if ((!m_aor && oi < 0) || (m_aor && oi > 0))
                {
                    return m_li[i - 1].Indice;
                }
                if ((!m_aor && oj < 0) || (m_aor && oj > 0))
                {
                    return m_li[i + 1].Indice;
                }
            }

            // intersezione non trovata
            return -1;
        }

        /// <summary>
        /// Decides whether the entry at list position ind stays. It needs a partner other than
        /// itself. When its crossing sits on its edge's start vertex, the partner must also not be
        /// the previous vertex, and the triangle from this crossing to the partner crossing to the
        /// vertex after the partner must not turn against the polygon's orientation.
        /// </summary>
        private bool VerificaIntersezione(int ind)
        {
            // verifica intersezione successiva
            int iis = CercaIntersezioneSuccessiva(m_li[ind].Indice);

            // verifica non esiste intersezione
            if (iis < 0 || iis == m_li[ind].Indice)
            {
                // non esiste intersezione corretta, intersezione non valida
                return false;
            }

            // verifica intersezione su vertice
            if (IntersezioneVertice0(m_li[ind].Indice))
            {
                // verifica non intersezione su vertice precedente
                int ivp = VerticePrecedente(m_li[ind].Indice);
                // Pairing with the edge that ends at this same vertex is rejected.
                if (iis == ivp)
                {
                    // esiste intersezione corretta su vertice precedente
                    return false;
                }

                // calcolo orientamento terna intersezione
                int i;
                G2dPunto pt = m_li[ind].Intersezione;
                G2dPunto pa = m_lv[iis].Intersezione;
                G2dPunto pb = m_lv[VerticeSuccessivo(iis)].Vertice;
                // A zero orientation passes for both orientations; only a sign opposite to m_aor
                // rejects the entry.
                i = G2d.OrientamentoTri(pt, pa, pb);

                // verifica controllo orientamento
                if ((!m_aor && i > 0) || (m_aor && i < 0))
                {
                    // non rispetta controllo sull'orientamento della terna
                    // non esiste intersezione corretta, intersezione non valida
                    return false;
                }
            }

            // intersezione valida
            return true;
        }

        /// <summary>
        /// ind0 and ind1 are positions in m_li, not vertex indices. The result is the sign of the
        /// triangle from crossing ind0 to crossing ind1 to the end vertex of ind1's edge, and
        /// CercaIntersezioneSuccessiva reads only that sign, comparing it with m_aor.
        /// </summary>
        private int OrientamentoIntersezione(int ind0, int ind1)
        {
            // calcolo orientamento
            G2dPunto pt = m_li[ind0].Intersezione;
            G2dPunto pa = m_li[ind1].Intersezione;
            G2dPunto pb = m_lv[VerticeSuccessivo(m_li[ind1].Indice)].Vertice;
            return G2d.OrientamentoTri(pt, pa, pb);
        }

        /// <summary>
        /// Appends v unless it lies within the tolerance of the last appended point, so a crossing
        /// that coincides with a vertex is not added twice. Only the last point is compared, not
        /// the first point of the piece.
        /// </summary>
        private void AggiungiVerticePoligono(G2dPoligono pol, G2dPunto v)
        {
            // verifico se primo vertice
            if (pol.NumVertici <= 0)
            {
                // aggiungo vertice
                pol.Aggiungi(v);
                return;
            }

            // verifico se il vertice non è troppo vicino al precedente
            if (G2d.DistanzaPuntoPunto2(pol[pol.NumVertici - 1], v) <= m_prec * m_prec)
            {
                return;
            }

            // aggiungo vertice
            pol.Aggiungi(v);
        }

        /// <summary>
        /// Traces one output piece starting at vertex ind. It follows the polygon's vertices; at
        /// each flagged edge it adds the crossing, jumps to the partner edge given by
        /// CercaIntersezioneSuccessiva and adds the partner crossing. It then continues from the
        /// end of the partner's edge until it comes back to ind. Visited vertices are marked
        /// processed, so later calls start only in regions not yet traced.
        /// </summary>
        private void ProcessaVertice(int ind)
        {
            // verifica se vertice già processato
            if (m_lv[ind].Processato)
            {
                // This vertex already belongs to an earlier piece.
                return;
            }

            // inserisco vertici finché non ritorno a vertice iniziale
            int ivc = ind;
            // When the partner crossing lies on its edge's start vertex, that vertex is also
            // marked processed inside the loop: the crossing already stands for it, and the walk
            // continues past it, so it must not start a new piece.
            G2dPoligono pl = new G2dPoligono();
            // Example: a square 0, 1, 2, 3 cut across edges 0 and 2. Starting at 0, the walk adds
            // vertex 0, crossing X0, crossing X2, then vertex 3, and stops back at 0. A later call
            // from vertex 1 traces the other half: 1, 2, X2, X0.
            do
            {
                // verifica intersezione
                AggiungiVerticePoligono(pl, m_lv[ivc].Vertice);
                // inserisco in processati
                m_lv[ivc].Processato = true;
                // verifica intersezione corrente e successiva
                if (m_lv[ivc].Intersecato)
                {
                    // inserisco intersezione
                    AggiungiVerticePoligono(pl, m_lv[ivc].Intersezione);
                    // ricerca intersezione successiva
                    ivc = CercaIntersezioneSuccessiva(ivc);
                    // verifico se intersezione su vertice
                    if (IntersezioneVertice0(ivc))
                    {
                        // aggiorno indice vertice
                        m_lv[ivc].Processato = true;
                    }
                    // inserisco intersezione
                    AggiungiVerticePoligono(pl, m_lv[ivc].Intersezione);
                }

                // avanzamento a prossimo vertice
                ivc = VerticeSuccessivo(ivc);
            } while (ivc != ind);

            // eliminazione punti in allineamento
            pl.EliminaVerticiAllineati(m_prec);

            // inserimento poligono in lista
            m_lp.Add(pl);
        }

        /// <summary>
        /// Drops pieces with fewer than three vertices and splits any piece in which a vertex lies,
        /// within the tolerance, on an edge that does not touch it. After a split the original is
        /// removed, the parts are appended at the end, and checking resumes at the same position;
        /// the loop ends once no piece needs dropping or splitting.
        /// </summary>
        private void RegolarizzaPoligoni()
        {
            int a = 0;
            while (a < m_lp.Count)
            {
                // verifica elementi
                if (m_lp[a].NumVertici < 3)
                {
                    // elimino poligono
                    m_lp.RemoveAt(a);
                    continue;
                }

                // controlli anelli
                bool b = false;
                for (int c = 0; c <= m_lp[a].NumVertici - 1; c++)
                {
                    int d = VerticePrecedente(c, m_lp[a].NumVertici);
                    int e = VerticeSuccessivo(c, m_lp[a].NumVertici);
                    // e runs over the start of every edge that does not touch c, from edge c+1 up
                    // to the edge ending at c-1. For a triangle this is only the opposite edge.
                    while (e != d)
                    {
                        // indice del successivo
                        int f = VerticeSuccessivo(e, m_lp[a].NumVertici);

                        // calcolo distanza tra segmento e punto non adiacente
                        double dd = G2d.DistanzaPuntoSegmento2(m_lp[a][c], m_lp[a][e], m_lp[a][f]);
                        double pt = m_prec * m_prec;
                        if (dd <= pt)
                        {
                            // creo primo poligono
                            G2dPoligono p0 = new G2dPoligono();
                            // Example with six vertices 0..5, c = 0 and edge 2-3 touched: the
                            // first part is 3, 4, 5, 0 and the second is 0, 1, 2, so vertex c
                            // belongs to both.
                            int i = f;
                            while (i != VerticeSuccessivo(c, m_lp[a].NumVertici))
                            {
                                p0.Aggiungi(m_lp[a][i]);
                                i = VerticeSuccessivo(i, m_lp[a].NumVertici);
                            }

                            // creo secondo poligono
                            G2dPoligono p1 = new G2dPoligono();
                            i = c;
                            while (i != f)
                            {
                                p1.Aggiungi(m_lp[a][i]);
                                i = VerticeSuccessivo(i, m_lp[a].NumVertici);
                            }

                            // rimuovo vecchio
                            m_lp.RemoveAt(a);

                            // controllo numero vertici e aggiungo a lista
                            if (p0.NumVertici > 2)
                            {
                                // Parts with fewer than three vertices are discarded rather than
                                // kept.
                                m_lp.Add(p0);
                            }
                            if (p1.NumVertici > 2)
                            {
                                m_lp.Add(p1);
                            }

                            // notifico per nuovo ciclo di controlli
                            b = true;
                        }

                        // verifica uscita ciclo interno
                        if (b)
                        {
                            break;
                        }

                        e = f;
                    }

                    // verifica uscita ciclo esterno
                    if (b)
                    {
                        break;
                    }
                }

                // aggiorno poligono
                if (!b)
                {
                    // The index advances only past a piece that needed no split; after a split,
                    // position a already holds the next piece.
                    a += 1;
                }
            }
        }

        //************************
        //* Supporto operatori   *
        //************************

        // clone object
        object ICloneable.Clone()
        {
            return Clone();
        }
        /// <summary>
        /// Returns an independent deep copy made by the private copy constructor.
        /// </summary>
        public G2dTagliaPoligono Clone()
        {
            // creo oggetto identico
            return new G2dTagliaPoligono(this);
        }

        // uguale a
        public override bool Equals(object obj)
        {
            // confronto nothing object
            if (obj == null)
            {
                return false;
            }

            // confronto type
            if (!(obj is G2dTagliaPoligono))
            {
                return false;
            }

            // confronto dati
            G2dTagliaPoligono t = (G2dTagliaPoligono)obj;
            // Compares the full state in order: orientation, vertex records with their flags, the
            // last cutting line, the tolerance compared exactly, the crossing list and every
            // result polygon. Two cutters loaded with the same polygon but cut along different
            // lines are therefore unequal.
            if (m_aor != t.m_aor)
            {
                return false;
            }
            if (m_lv.Count != t.m_lv.Count)
            {
                return false;
            }
            for (int a = 0; a <= m_lv.Count - 1; a++)
            {
                // object.Equals treats two nulls as equal and one null as unequal, and otherwise
                // calls the record's Equals.
                if (!object.Equals(m_lv[a], t.m_lv[a]))
                {
                    return false;
                }
            }
            if (!m_rtp.Equals(t.m_rtp))
            {
                return false;
            }
            if (!m_rtv.Equals(t.m_rtv))
            {
                return false;
            }
            if (m_prec != t.m_prec)
            {
                return false;
            }
            if (m_li.Count != t.m_li.Count)
            {
                return false;
            }
            for (int a = 0; a <= m_li.Count - 1; a++)
            {
                if (!object.Equals(m_li[a], t.m_li[a]))
                {
                    return false;
                }
            }
            if (m_lp.Count != t.m_lp.Count)
            {
                return false;
            }
            for (int a = 0; a <= m_lp.Count - 1; a++)
            {
                if (!object.Equals(m_lp[a], t.m_lp[a]))
                {
                    return false;
                }
            }
            return true;
        }
        /// <summary>
        /// A null left operand equals only a null right operand.
        /// </summary>
        public static bool operator ==(G2dTagliaPoligono a, G2dTagliaPoligono b)
        {
            // controllo nothing
            if ((object)a == null)
            {
                return (object)b == null;
            }

            // ritorno confronto
            return a.Equals(b);
        }
        public static bool operator !=(G2dTagliaPoligono a, G2dTagliaPoligono b)
        {
            return !(a == b);
        }

        // serializzazione xml
        public void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            // Writes orientation and tolerance as attributes, then the children in a fixed order:
            // vertex records, line point, line vector, crossing list, result polygons.
            // ConvertiDaXml reads them back in exactly this order.
            wrt.WriteStartElement("G2dTagliaPoligono", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("aor", ns_uri, XmlConvert.ToString(m_aor));
            wrt.WriteAttributeString("prec", ns_uri, XmlConvert.ToString(m_prec));
            XmlConv.XmlTCollectionSalva<DatiVertice>(wrt, ns_uri, m_lv);
            m_rtp.ConvertiInXml(wrt, ns_uri);
            m_rtv.ConvertiInXml(wrt, ns_uri);
            XmlConv.XmlTCollectionSalva<DatiIntersezione>(wrt, ns_uri, m_li);
            XmlConv.XmlTCollectionSalva<G2dPoligono>(wrt, ns_uri, m_lp);
            wrt.WriteEndElement();
        }
        public void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            // verifica di essere posizionati sul nodo corretto
            if (!(rdr.NodeType == XmlNodeType.Element && rdr.LocalName == "G2dTagliaPoligono"))
            {
                // Same header checks as the nested types: the correct element name, versione as
                // the first attribute, and the value "1.0".
                throw new ErrXmlConvNomeElementoException("G2dTagliaPoligono", rdr.LocalName);
            }

            // posizionamento su primo attributo e verifica versione
            if (rdr.MoveToFirstAttribute() == false || rdr.LocalName != "versione")
            {
                throw new ErrXmlConvAttributoMancanteException("G2dTagliaPoligono", "versione");
            }
            switch (rdr.Value)
            {
                case "1.0":
                    // numero versione corretto
                    break;
                default:
                    throw new ErrXmlConvVersioneException("G2dTagliaPoligono", rdr.Value);
            }

            // lettura attributi
            do
            {
                // aor and prec are optional; missing ones keep their current values.
                switch (rdr.LocalName)
                {
                    case "aor":
                        m_aor = XmlConvert.ToBoolean(rdr.Value);
                        break;
                    case "prec":
                        m_prec = XmlConvert.ToDouble(rdr.Value);
                        break;
                }
            } while (rdr.MoveToNextAttribute());
            rdr.MoveToElement();
            int d = rdr.Depth;
            rdr.Read();

            // verifica non profondità iniziale
            if (rdr.Depth <= d)
            {
                // An element without children leaves every list and the line unchanged.
                return;
            }

            // posizionamento su elemento
            while (rdr.NodeType != XmlNodeType.Element)
            {
                // posizionamento avanti di un nodo
                rdr.Read();

                // verifica fine
                if (rdr.Depth <= d)
                {
                    return;
                }
            }

            // lettura vertici
            m_lv.Clear();
            // Each list is cleared just before it is read, so if the element ends early, the lists
            // not yet reached keep their previous contents. For example, XML with only vertex
            // records replaces m_lv but leaves m_li and m_lp as they were.
            XmlConv.XmlTCollectionLeggi<DatiVertice>(rdr, ns_uri, m_lv);
            // Skips non-element nodes between children and returns once the reader reaches the
            // element's closing depth.
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= d)
                {
                    return;
                }
            }

            // lettura retta di taglio
            m_rtp.ConvertiDaXml(rdr, ns_uri);
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= d)
                {
                    return;
                }
            }
            m_rtv.ConvertiDaXml(rdr, ns_uri);
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= d)
                {
                    return;
                }
            }

            // lettura intersezioni
            m_li.Clear();
            XmlConv.XmlTCollectionLeggi<DatiIntersezione>(rdr, ns_uri, m_li);
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= d)
                {
                    return;
                }
            }

            // lettura poligoni
            m_lp.Clear();
            XmlConv.XmlTCollectionLeggi<G2dPoligono>(rdr, ns_uri, m_lp);

            // uscita da elemento
            XmlConv.XmlEsciDaElemento(rdr, d);
        }
        /// <summary>
        /// Same naming rule as the nested types; for example, prefix "mv" gives
        /// "mv:G2dTagliaPoligono".
        /// </summary>
        public static string NomeElementoXml(string ns_prefix)
        {
            if (string.IsNullOrEmpty(ns_prefix))
            {
                return "G2dTagliaPoligono";
            }
            else
            {
                return ns_prefix + ":G2dTagliaPoligono";
            }
        }
    }
}
