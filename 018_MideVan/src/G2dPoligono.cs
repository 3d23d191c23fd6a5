using System;

namespace MideVan
{

    /// <summary>
    /// Poligono: sequenza di segmenti.
    /// I punti vengono memorizzati in ordine;
    /// l'ultimo punto e' sempre coincidente col primo.
    /// </summary>
    /// <remarks></remarks>
    [Serializable()]
    public sealed class G2dPoligono : IG2dLineaChiusa, IXmlConvertibile
    {

        // Coordinate punti vertice
        private G2dInsPunti m_v;

        // Orientamento (in senso antiorario)
        //              0: non calcolato
        //             >0:       positivo
        //             <0:       negativo
        private bool m_orm;   // Flag indicante che il valore di ori e' da ricalcolare
        /// <summary>
        /// Sign of the orientation, valid only while m_orm is false. 0 means not yet computed,
        /// positive means counterclockwise, negative means clockwise.
        /// </summary>
        private int m_ori; // Orientamento del poligono


        #region " Shared "

        /// <summary>
        /// Poligono regolare inscritto.
        /// </summary>
        /// <param name="n">Numero di lati.</param>
        /// <param name="c">Centro.</param>
        /// <param name="p0">Punto iniziale: primo vertice.</param>
        /// <returns>Poligono.</returns>
        /// <remarks></remarks>
        public static G2dPoligono RegolareInscritto(int n, G2dPunto c, G2dPunto p0)
        {
            // Radius vector from the centre to the first vertex. Each vertex is the centre
            // translated by this vector, which is then rotated by teta.
            G2dVettore v = new G2dVettore(c, p0);
            // Preallocates n + 1 zero points. Assigning index 0 also writes the closing entry, so
            // the loop only fills indices 0..n-1.
            G2dPoligono POLI = new G2dPoligono(n);
            checked
            {
                // Angle step of 2π / n between consecutive vertices. For n = 6 this gives 60°, so
                // six rotations of the radius vector bring it back to p0.
                double teta = 6.283185307179586d / n;

                for (int i = 0, loopTo = n - 1; i <= loopTo; i++)
                {
                    // la prima volta aggiunge p0
                    p0 = c.Traslato(v);
                    // On the first pass v is still unrotated, so p0 is stored unchanged as vertex
                    // 0.
                    POLI[i] = p0;
                    v.Ruota(teta);
                }
            }

            return POLI;
        }

        /// <summary>
        /// Calcola il poligono convesso circoscritto ad un insieme di punti (Jarvis)
        /// </summary>
        /// <param name="p">Lista di punti</param>
        /// <param name="ord">True se p è ordinato per x e per y crescenti</param>
        /// <returns>Poligono convesso</returns>
        /// <remarks>
        /// Il poligono è orientato in sensso orario.
        /// Vengono eliminati i punti allineati compresi i punti estremi con allineamento verticale
        /// mentre anche se allineati vengono mantenuti i punti estremi con
        /// allineamento orizzontale.
        /// </remarks>
        public static G2dPoligono ConvessoCircoscritto(System.Collections.Generic.IList<G2dPunto> p, bool ord)
        {
            // With three points or fewer they are returned as given. There is no hull computation
            // and no reordering in this case.
            if (p.Count <= 3)
                return new G2dPoligono(p);
            // Sorts the caller's list in place, by x and then by y, both increasing. The caller's
            // list is modified.
            if (!ord)
                Sda.VetOrdinaCrescente(p, p.Count, new G2dPunto.ConfrontaPerXCresYCres());

            // h is the index of the last hull vertex in PC. It is kept equal to PC.NumVertici - 1
            // and is used for stack-like removal.
            int s, k, i1;
            int h = -1;
            var PC = new G2dPoligono();

            // determina il punto sull'ascissa minima prendendo l'ultimo in caso di parità X
            int i1x, i2x;
            // s is the first point after sorting: minimum x, and minimum y among the points with
            // that x.
            s = 0;
            double xsm = p[0].x;
            checked
            {
                // Finds i1x, the first index whose x differs from p[0].x. Then i2x is the last
                // point in the left vertical column, which has the highest y there.
                for (i1x = 1; i1x <= p.Count - 1; i1x++)
                {
                    if (p[i1x].x != xsm)
                        break;
                }

                i2x = i1x - 1;
                // All points share one x. The result is that bottom point, the top point if it
                // differs, and the bottom point again. The hull degenerates to a vertical segment.
                if (i2x == checked(p.Count - 1))
                {
                    h = checked(h + 1);
                    PC.Aggiungi(p[s]);
                    if (p[i2x].y != p[s].y)
                    {
                        h = checked(h + 1);
                        PC.Aggiungi(p[i2x]);
                    }

                    h = checked(h + 1);
                    PC.Aggiungi(p[s]);
                    return PC;
                }

                // sx is the top of the left column. The upper chain starts from s and walks right
                // from this index.
                int sx = i2x;
                double xgm = p[checked(p.Count - 1)].x;
                int ix;
                // Searches backwards for the first point of the right column. gx is the lowest
                // point having the maximum x.
                for (ix = checked(p.Count - 2); ix >= 0; ix += -1)
                {
                    if (p[ix].x != xgm)
                        break;
                }

                int gx = checked(ix + 1);
                h = checked(h + 1);
                PC.Aggiungi(p[s]);

                // UPPER HULL
                i1 = sx;
                // Upper hull. Points on or to the left of the reference line s→gx are skipped,
                // except gx itself, which is always processed so the chain reaches the right side.
                int i3 = checked(i1 + 1);
                while (i3 <= gx)
                {
                    if (G2d.PosizionePuntoRetta(p[s], p[gx], p[i3]) >= 0)
                    {
                        if (i3 < gx)
                        {
                            i3 = checked(i3 + 1);
                            continue;
                        }
                    }

                    // Removes previous hull vertices that do not make a strict turn with the new
                    // point. Collinear points are therefore removed too.
                    while (h > 0)
                    {
                        if (G2d.PosizionePuntoRetta(PC[checked(h - 1)], PC[h], p[i3]) > 0)
                            break;
                        PC.Elimina(h);
                        h = checked(h - 1);
                    }

                    PC.Aggiungi(p[i3]);
                    h = checked(h + 1);
                    i3 = checked(i3 + 1);
                }

                // aggiunge ultimo punto in caso di gx != ultimo (s -> gx)
                if (gx != p.Count - 1)
                {
                    h = checked(h + 1);
                    PC.Aggiungi(p[checked(p.Count - 1)]);
                }

                // LOWER HULL
                k = h;
                // Lower hull. Walks back from gx - 1 down to sx, testing against the reference
                // line from the last point to sx. sx is always processed.
                int i4 = checked(gx - 1);
                while (i4 >= sx)
                {
                    if (G2d.PosizionePuntoRetta(p[checked(p.Count - 1)], p[sx], p[i4]) >= 0)
                    {
                        if (i4 > sx)
                        {
                            i4 = checked(i4 - 1);
                            continue;
                        }
                    }

                    while (h > k)
                    {
                        if (G2d.PosizionePuntoRetta(PC[checked(h - 1)], PC[h], p[i4]) > 0)
                            break;
                        PC.Elimina(h);
                        h = checked(h - 1);
                    }

                    PC.Aggiungi(p[i4]);
                    h = checked(h + 1);
                    i4 = checked(i4 - 1);
                }

                // aggiunge ultimo punto in caso di s != 0
                if (sx != s)
                {
                    PC.Aggiungi(p[s]);
                    h = checked(h + 1);
                }

                // elimina tutti i punti consecutivi uguali esclusi quelli allineati orizzontalmente
                PC.EliminaVerticiConsecutiviUguali(1d / 100000000d);
            }

            return PC;
        }

        /// <summary>
        /// Diagramma lineare.
        /// </summary>
        /// <param name="p0">Origine del diagramma.</param>
        /// <param name="p1">Secondo punto che individua la direzione del diagramma.</param>
        /// <param name="v0">Minimo valore del diagramma.</param>
        /// <param name="v1">Massimo valore del diagramma.</param>
        /// <param name="h">Altezza del diagramma: (p0, p1) quando v = v0.</param>
        /// <param name="allv">Valore di v da far corrispondere con la retta passante per p0 e p1.</param>
        /// <returns>Diagramma lineare di V: poligono chiuso.</returns>
        /// <remarks>
        /// I punti del poligono sono ordinati:
        /// 0: (p0, p1); 1: (p1, p1 + v); 2: di V; n - 1: di V.
        /// </remarks>
        public static G2dPoligono DiagrammaLineare(G2dPunto p0, G2dPunto p1, double v0, double v1, double h, G2d.AllinVert allv)
        {
            // Filled by PuntiSuDiagramma. vv is the offset vector for the base line, and p0v1 and
            // p1p1v are the ends of the value line.
            G2dPunto p0v1 = default(G2dPunto), p1p1v = default(G2dPunto);
            G2dVettore vv = default(G2dVettore);

            // calcola i punti del diagramma
            if (!G2d.PuntiSuDiagramma(p0, p1, v0, v1, h, allv, ref vv, ref p0v1, ref p1p1v))
                return null;

            // Genera il poligono
            var DL = new G2dPoligono(4);
            // Fixed order: base p0 to p1 shifted by vv, then the value line from the p1 side back
            // to the p0 side. A null result means PuntiSuDiagramma rejected the input.
            DL[0] = p0 + vv;
            DL[1] = p1 + vv;
            DL[2] = p1p1v;
            DL[3] = p0v1;

            return DL;
        }

        /// <summary>
        /// Diagramma lineare a tratti.
        /// </summary>
        /// <param name="p0">Origine del diagramma.</param>
        /// <param name="p1">Secondo punto che individua la direzione del diagramma.</param>
        /// <param name="x">Vettore valori ordiante (da p0 a p1).</param>
        /// <param name="v">Vettore valori di V associati ad x.</param>
        /// <param name="h">altezza del diagramma: (p0, p1) quando v[,] = vmin.</param>
        /// <param name="inv">Se True: v positivi verso p0, altrimenti v positivi verso p1.</param>
        /// <param name="allv">Valore di v da far corrispondere con la retta passante per p0 e p1.</param>
        /// <returns>Poligono.</returns>
        /// <remarks>
        /// I punti del poligono sono ordinati:
        /// 0: (p0, p1); 1: (p1, p1 + v); 2: di v; n - 1: di v.
        /// </remarks>
        public static G2dPoligono DiagrammaLineare(G2dPunto p0, G2dPunto p1, System.Collections.Generic.IList<double> x, System.Collections.Generic.IList<double> v, double h, bool inv, G2d.AllinVert allv)
        {
            // Only the first min(x.Count, v.Count) pairs are used. Extra values in the longer list
            // are ignored.
            int n = Math.Min(x.Count, v.Count);
            var p = new G2dPunto[checked(n - 1 + 1)];

            // calcola i punti del diagramma
            G2dVettore vv = default(G2dVettore);
            if (!G2d.PuntiSuDiagramma(p0, p1, x, v, h, inv, allv, ref vv, p))
                return null;

            // Genera il poligono
            checked
            {
                // n diagram points plus the two base points. The diagram points are added in
                // reverse order so the outline runs p0, p1 and then back. For n = 3 this gives
                // DL[2]=p[2], DL[3]=p[1] and DL[4]=p[0].
                var DL = new G2dPoligono(n + 2);
                DL[0] = p0 + vv;
                DL[1] = p1 + vv;
                for (int i = 0, loopTo = n - 1; i <= loopTo; i++)
                    DL[2 + i] = p[n - 1 - i];
                return DL;
            }
        }

        /// <summary>
        /// Diagramma lineare di sollecitazioni a zero centrale.
        /// </summary>
        /// <param name="p0">Origine del diagramma.</param>
        /// <param name="p1">Secondo punto che individua la direzione del diagramma.</param>
        /// <param name="x">Vettore valori ordiante (da p0 a p1).</param>
        /// <param name="v">Vettore valori di v associati ad x.</param>
        /// <param name="cvp">Altezza del diagramma positivo: (p0, p1) quando v[,] = vmax positivo.</param>
        /// <param name="cvn">Altezza diagramma negativo: (p0, p1) quando v[,] = vmax negativo.</param>
        /// <param name="allv">Valore di v da far corrispondere con la retta passante per p0 e p1.</param>
        /// <returns>Poligono con i 4 punti indicanti vmin.. vmax.</returns>
        /// <remarks>
        /// I punti del poligono sono ordinati:
        /// 0: (p0, p1); 1: (p1, p1 + v); 2: di v; n - 1: di v.
        /// </remarks>
        public static G2dPoligono DiagrammaLineare(G2dPunto p0, G2dPunto p1, System.Collections.Generic.IList<double> x, System.Collections.Generic.IList<double> v, double cvp, double cvn, G2d.AllinVert allv)
        {
            // Same layout as the single-height overload. Positive and negative values use separate
            // heights cvp and cvn.
            int n = Math.Min(x.Count, v.Count);
            var p = new G2dPunto[checked(n - 1 + 1)];

            // calcola i punti del diagramma
            G2dVettore vv = default(G2dVettore);
            if (!G2d.PuntiSuDiagramma(p0, p1, x, v, cvp, cvn, allv, ref vv, p))
                return null;

            // Genera il poligono
            checked
            {
                // Two base points followed by the diagram points in reverse order, as in the
                // overload above.
                var DL = new G2dPoligono(n + 2);
                DL[0] = p0 + vv;
                DL[1] = p1 + vv;
                for (int i = 0, loopTo = n - 1; i <= loopTo; i++)
                    DL[2 + i] = p[n - 1 - i];
                return DL;
            }
        }

        /// <summary>
        /// Serie di poligoni ricavati unendo un insieme di segmenti connessi.
        /// </summary>
        /// <param name="ls">Segmenti.</param>
        /// <param name="prec">Precisione per l'unione dei punti.</param>
        /// <returns>Poligoni ricavati.</returns>
        /// <remarks></remarks>
        public static G2dPoligono[] SegmentiConnessi(System.Collections.Generic.IList<G2dSegmento> ls, double prec)
        {
            // At least three segments are needed to close a polygon. A negative tolerance is
            // rejected. Both cases return an empty array, never null.
            if (ls.Count < 3 || prec < 0.0d)
            {
                return new G2dPoligono[0];
            }

            var PP = new System.Collections.Generic.List<G2dPoligono>();
            // Per-segment state. 0 means free. 1 means taken by the chain being built. 2 means
            // used in a found polygon, discarded as degenerate, or already tried as a start.
            var fs = new byte[checked(ls.Count - 1 + 1)];
            {
                int i = 0;
                while (i < fs.Length)
                {
                    // Tries to grow a closed chain starting from segment i.
                    var POLY = SegmentiConnessiPoligono(ls, fs, i, prec);
                    if (POLY is object)
                    {
                        PP.Add(POLY);
                        checked
                        {
                            // Success: the segments in the chain become permanently used.
                            for (int k = 0, loopTo = unchecked(fs.Length) - 1; k <= loopTo; k++)
                            {
                                if (fs[k] == 1)
                                {
                                    fs[k] = 2;
                                }
                            }
                        }
                    }
                    else
                    {
                        checked
                        {
                            // Failure: the tentatively taken segments are freed so a later start
                            // can use them.
                            for (int k = 0, loopTo1 = unchecked(fs.Length) - 1; k <= loopTo1; k++)
                            {
                                if (fs[k] == 1)
                                {
                                    fs[k] = 0;
                                }
                            }
                        }
                    }

                    checked
                    {
                        // The start segment is never tried again, whatever the outcome. i then
                        // moves to the next free segment.
                        fs[i] = 2;
                        while (i < fs.Length && fs[i] != 0)
                            i = i + 1;
                    }
                }
            }

            return PP.ToArray();
        }

        private static G2dPoligono SegmentiConnessiPoligono(System.Collections.Generic.IList<G2dSegmento> ls, byte[] fs, int iseg0, double prec)
        {
            // A segment that is already used cannot start a chain.
            if (fs[iseg0] != 0)
                return null;
            // All tests compare squared distances against prec², which avoids square roots.
            double prec2 = prec * prec;
            var PP = new System.Collections.Generic.List<G2dPunto>();
            PP.Add(ls[iseg0].p0);
            PP.Add(ls[iseg0].p1);
            fs[iseg0] = 1;
            int i = 0;
            // Scans all segments. Whenever the chain grows, i is reset to 0, because the new end
            // may now connect to a segment that was already skipped.
            while (i < ls.Count)
            {
                // segmento gia' trattato
                if (fs[i] != 0)
                    checked { i += 1; }
                #region "test punti connessi"
                // toglie segmenti nulli
                else if (G2d.DistanzaPuntoPunto2(ls[i].p0, ls[i].p1) <= prec2)
                {
                    // Segments shorter than prec are marked as discarded and never join any chain.
                    fs[i] = 2;
                    checked { i += 1; }
                }
                else
                {
                    // p0 -> p0 B
                    if (G2d.DistanzaPuntoPunto2(ls[i].p0, PP[0]) <= prec2)
                    {
                        // OK: p0 -> p0 B
                        fs[i] = 1;
                        // The start of this segment touches the chain's first point, so its other
                        // end becomes the new first point.
                        PP.Insert(0, ls[i].p1);
                        // il test viene ripetuto poiche' i punti aggiunti a PP possono collegarsi ad altri punti dei segmenti
                        i = 0;
                    }
                    // p0 -> p1 E
                    else if (G2d.DistanzaPuntoPunto2(ls[i].p0, PP[checked(PP.Count - 1)]) <= prec2)
                    {
                        // OK: p0 -> p1 E
                        fs[i] = 1;
                        // The start of this segment touches the chain's last point, so its other
                        // end is appended.
                        PP.Add(ls[i].p1);
                        // il test viene ripetuto poiche' p1 aggiunto a PP puo' collegarsi ad altri punti dei segmenti
                        i = 0;
                    }

                    // test poligono / segmeto aperto
                    if (G2d.DistanzaPuntoPunto2(PP[0], PP[checked(PP.Count - 1)]) <= prec2)
                    {
                        // è un poligono: esci dal ciclo
                        break;
                    }

                    // p1 -> p0 B
                    if (fs[i] == 0 && G2d.DistanzaPuntoPunto2(ls[i].p1, PP[0]) <= prec2)
                    {
                        // OK: p1 -> p0 B
                        fs[i] = 1;
                        // The end of this segment touches the chain's first point, so its start is
                        // prepended.
                        PP.Insert(0, ls[i].p0);
                        // il test viene ripetuto poiche' p1 aggiunto a PP puo' collegarsi ad altri punti dei segmenti
                        i = 0;
                    }
                    // p1 -> p1 E
                    else if (fs[i] == 0 && G2d.DistanzaPuntoPunto2(ls[i].p1, PP[checked(PP.Count - 1)]) <= prec2)
                    {
                        // OK: p1 -> p1 E
                        fs[i] = 1;
                        // The end of this segment touches the chain's last point, so its start is
                        // appended.
                        PP.Add(ls[i].p0);
                        // il test viene ripetuto poiche' p1 aggiunto a PP puo' collegarsi ad altri punti dei segmenti
                        i = 0;
                    }

                    // test poligono / segmeto aperto
                    if (G2d.DistanzaPuntoPunto2(PP[0], PP[checked(PP.Count - 1)]) <= prec2)
                    {
                        // è un poligono: esci dal ciclo
                        break;
                    }

                    // il test viene continuato con l'elemento successivo
                    checked { i += 1; }
                }
                #endregion
            }

            // test poligono / segmeto aperto
            if (G2d.DistanzaPuntoPunto2(PP[0], PP[checked(PP.Count - 1)]) > prec2)
            {
                // non è un poligono
                return null;
            }

            // Drops the last point, which only approximately equals the first. The constructor
            // then re-closes with an exact copy of the first point.
            checked { PP.RemoveAt(PP.Count - 1); }
            return new G2dPoligono(PP);
        }

        #endregion

        #region " New "

        /// <summary>
        /// Primitiva.
        /// </summary>
        /// <remarks></remarks>
        public G2dPoligono()
        {

            // Coordinate punti vertice
            m_v = new G2dInsPunti();
            // New polygons start with an unknown orientation, so the first query computes it.
            m_ori = 0;
            m_orm = true;
        }

        /// <summary>
        /// Dimensionamento di primo livello.
        /// </summary>
        /// <param name="n">Numero di lati.</param>
        /// <remarks></remarks>
        public G2dPoligono(int n)
        {
            // n vertices plus the closing entry, all at the origin.
            m_v = new G2dInsPunti(checked(n + 1), G2dPunto.Zero);
            m_ori = 0;
            m_orm = true;
        }

        /// <summary>
        /// Poligono a partire da un array di punti.
        /// </summary>
        /// <param name="v">Vettore punti.</param>
        /// <remarks></remarks>
        public G2dPoligono(G2dPunto[] v)
            : this(v, 0, v.Length)
        {
        }

        /// <summary>
        /// Poligono a partire da un array di punti parziale.
        /// </summary>
        /// <param name="v">Vettore punti.</param>
        /// <param name="i"></param>
        /// <param name="n"></param>
        /// <remarks></remarks>
        public G2dPoligono(G2dPunto[] v, int i, int n)
        {
            // Takes n points starting at index i. A closing copy of the first point is appended
            // only when the last point is not already equal to it.
            m_v = new G2dInsPunti(v, i, n);
            if (m_v.Numero > 1)
                if (!m_v[0].Equals(m_v[checked(m_v.Numero - 1)]))
                    m_v.Aggiungi(m_v[0]);
            m_ori = 0;
            m_orm = true;
        }

        /// <summary>
        /// Poligono a partire da una lista di punti.
        /// </summary>
        /// <param name="l">Lista punti.</param>
        /// <remarks></remarks>
        public G2dPoligono(System.Collections.Generic.IList<G2dPunto> l)
        {
            // Closes the list only when the first and last points differ. A list that is already
            // closed is kept as is.
            m_v = new G2dInsPunti(l);
            if (m_v.Numero > 1)
                if (!m_v[0].Equals(m_v[checked(m_v.Numero - 1)]))
                    m_v.Aggiungi(m_v[0]);
            m_ori = 0;
            m_orm = true;
        }

        #endregion

        #region " Interfaccia IG2dLineaChiusa "

        /// <summary>
        /// Punto del poligono.
        /// </summary>
        /// <param name="i"></param>
        /// <returns></returns>
        /// <remarks></remarks>
        [System.Runtime.CompilerServices.IndexerName("Vertice")]
        public G2dPunto this[int i]
        {
            get
            {
                return m_v[i];
            }

            set
            {
                // Index 0 and the closing index are the same vertex, so both entries are written
                // to keep the polygon closed.
                if (i == 0 || i == checked(m_v.Numero - 1))
                {
                    m_v[0] = value;
                    m_v[checked(m_v.Numero - 1)] = value;
                }
                else
                {
                    m_v[i] = value;
                }

                // Any vertex change can change the orientation, so it must be recomputed.
                m_orm = true;
            }
        }

        /// <summary>
        /// Numero dei lati.
        /// </summary>
        /// <value></value>
        /// <remarks></remarks>
        public int NumLati
        {
            get
            {
                // The closing entry is not a side. For A, B, C, A there are 4 entries and 3 sides.
                if (m_v.Numero == 0)
                    return 0;
                return checked(m_v.Numero - 1);
            }
        }

        /// <summary>
        /// Numero dei vertici.
        /// </summary>
        /// <value></value>
        /// <remarks></remarks>
        public int NumVertici
        {
            get
            {
                // The closing duplicate is not counted, so the number of vertices equals the
                // number of sides.
                if (m_v.Numero == 0)
                    return 0;
                return checked(m_v.Numero - 1);
            }
        }

        /// <summary>
        /// Test di poligono eseguibile.
        /// </summary>
        /// <value></value>
        /// <remarks></remarks>
        public bool Vuoto
        {
            get
            {
                // True with fewer than 3 distinct vertices. This also holds for an empty polygon,
                // where Numero - 1 is -1.
                return checked(m_v.Numero - 1) < 3;
            }
        }

        /// <summary>
        /// Test di orientamento.
        /// </summary>
        /// <value></value>
        /// <remarks></remarks>
        public bool Antiorario
        {
            get
            {
                // Recomputes only if the vertices changed since the last call. A zero result,
                // meaning degenerate, reads as not counterclockwise.
                OriCalcola();
                if (m_ori > 0)
                    return true;
                return false;
            }

            set
            {
                // Reverses the vertices only when the requested orientation differs, so setting
                // the same value does nothing.
                if (Antiorario != value)
                    OriInverti();
            }
        }

        /// <summary>
        /// Svuota il poligono.
        /// </summary>
        /// <remarks></remarks>
        public void Svuota()
        {
            m_v.Svuota();
            m_ori = 0;
            m_orm = true;
        }

        /// <summary>
        /// Modifica un vertice.
        /// </summary>
        /// <param name="i"></param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <remarks></remarks>
        public void Imposta(int i, double x, double y)
        {
            this[i] = new G2dPunto(x, y);
        }

        /// <summary>
        /// Modifica un vertice.
        /// </summary>
        /// <param name="i"></param>
        /// <param name="p"></param>
        /// <remarks></remarks>
        public void Imposta(int i, G2dPunto p)
        {
            this[i] = p;
        }

        /// <summary>
        /// Aggiunge un vertice in fondo.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <remarks></remarks>
        public void Aggiungi(double x, double y)
        {
            // Delegates to the point overload, which keeps the closing entry.
            Aggiungi(new G2dPunto(x, y));
        }

        /// <summary>
        /// Aggiunge un punto in fondo.
        /// </summary>
        /// <param name="p"></param>
        /// <remarks></remarks>
        public void Aggiungi(G2dPunto p)
        {
            // An empty polygon gets the point twice: once as vertex 0 and once as the closing
            // entry.
            if (m_v.Numero <= 0)
            {
                m_v.Aggiungi(p);
                m_v.Aggiungi(p);
            }
            else
            {
                // Appends a new closing copy and then overwrites the old closing slot with p. For
                // A, B, A this gives A, B, A, A and then A, B, p, A.
                m_v.Aggiungi(m_v[0]);
                m_v[checked(m_v.Numero - 2)] = p;
            }

            m_orm = true;
        }

        /// <summary>
        /// Aggiunge un vettore di punti in fondo.
        /// </summary>
        /// <param name="c"></param>
        /// <remarks></remarks>
        public void Aggiungi(System.Collections.Generic.ICollection<G2dPunto> c)
        {
            // Removes the closing entry before appending and then re-closes with the first point.
            // If the polygon was empty, the first point of c becomes the start.
            if (m_v.Numero > 0)
                m_v.Rimuovi();
            m_v.Aggiungi(c);
            if (m_v.Numero > 0)
                m_v.Aggiungi(m_v[0]);
            m_orm = true;
        }

        /// <summary>
        /// Inserisce un vertice.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="i"></param>
        /// <remarks></remarks>
        public void Inserisci(double x, double y, int i)
        {
            Inserisci(new G2dPunto(x, y), i);
        }

        /// <summary>
        /// Inserisce un vertice.
        /// </summary>
        /// <param name="p"></param>
        /// <param name="i"></param>
        /// <remarks></remarks>
        public void Inserisci(G2dPunto p, int i)
        {
            // An empty polygon gets p as both vertex 0 and the closing entry, and i is ignored.
            if (m_v.Numero == 0)
            {
                m_v.Aggiungi(p);
                m_v.Aggiungi(p);
            }
            else
            {
                m_v.Inserisci(p, i);
                // Inserting at 0 changes the first vertex, so the closing entry is updated to
                // match.
                if (i == 0)
                    m_v[checked(m_v.Numero - 1)] = p;
            }

            m_orm = true;
        }

        /// <summary>
        /// Inserisce un insieme di punti.
        /// </summary>
        /// <param name="c"></param>
        /// <param name="i"></param>
        /// <remarks></remarks>
        public void Inserisci(System.Collections.Generic.ICollection<G2dPunto> c, int i)
        {
            // Opens the polygon, inserts c at i and closes it again with the current first point.
            if (m_v.Numero > 0)
                m_v.Rimuovi();
            m_v.Inserisci(c, i);
            if (m_v.Numero > 0)
                m_v.Aggiungi(m_v[0]);
            m_orm = true;
        }

        /// <summary>
        /// Elimina l'ultimo punto.
        /// </summary>
        /// <remarks></remarks>
        public void Rimuovi()
        {
            // With fewer than 3 entries, removing a vertex leaves nothing usable, so the polygon
            // is cleared.
            if (m_v.Numero < 3)
            {
                m_v.Svuota();
            }
            else
            {
                // Removes the last distinct vertex at Numero - 2, not the closing entry.
                m_v.Elimina(checked(m_v.Numero - 2));
            }

            m_orm = true;
        }

        /// <summary>
        /// Elimina un punto.
        /// </summary>
        /// <param name="i"></param>
        /// <remarks></remarks>
        public void Elimina(int i)
        {
            // With fewer than 3 entries the polygon is cleared and i is ignored.
            if (m_v.Numero < 3)
            {
                m_v.Svuota();
            }
            else
            {
                m_v.Elimina(i);
                // If vertex 0 was removed, the new first vertex is copied into the closing entry.
                if (i == 0)
                    m_v[checked(m_v.Numero - 1)] = m_v[0];
            }

            m_orm = true;
        }

        /// <summary>
        /// Trasla il poligono.
        /// </summary>
        /// <param name="v">Vettore traslazione.</param>
        /// <remarks></remarks>
        public void Trasla(G2dVettore v)
        {
            // Orientation is unchanged by a translation, so m_orm is not set.
            m_v.Trasla(v);
        }

        /// <summary>
        /// Ruota il poligono.
        /// </summary>
        /// <param name="teta">Angolo di rotazione.</param>
        /// <param name="x0">Ascissa centro di rotazione.</param>
        /// <param name="y0">Ordinata centro di rotazione.</param>
        /// <remarks></remarks>
        public void Ruota(double teta, double x0, double y0)
        {
            // A rotation keeps the orientation, so the cached sign stays valid.
            m_v.Ruota(teta, x0, y0);
        }

        /// <summary>
        /// Trasforma il poligono.
        /// </summary>
        /// <param name="t">Trasformazione da applicare.</param>
        /// <remarks></remarks>
        public void Trasforma(G2dTrasf t)
        {
            // A general transformation may be a reflection, so the orientation must be recomputed.
            m_v.Trasforma(t);
            m_orm = true;
        }

        /// <summary>
        /// Test di poligono limitato.
        /// </summary>
        /// <value></value>
        /// <remarks></remarks>
        public bool Limitato
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Estesa limiti.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public G2dRett Limiti()
        {
            return m_v.Limiti();
        }

        /// <summary>
        /// Perimetro esterno.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public double Perimetro()
        {
            double PERIM = 0.0d;
            checked
            {
                // Sums all sides, including the one ending in the closing entry. An empty or
                // single-point polygon gives 0.
                for (int i = 0, loopTo = m_v.Numero - 2; i <= loopTo; i++)
                    PERIM += G2d.DistanzaPuntoPunto(m_v[i], m_v[i + 1]);
            }

            return PERIM;
        }

        double IG2dLinea.Lunghezza()
        {
            return Perimetro();
        }

        double IG2dArea.Perimetro()
        {
            return Perimetro();
        }

        /// <summary>
        /// Area interna.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public double Area()
        {
            // The sign from AreaPoli is adjusted by the cached orientation, so the result's sign
            // does not depend on the vertex order.
            double aa = G2d.AreaPoli(m_v, NumVertici);
            if (!Antiorario)
                aa = -aa;
            return aa;
        }

        /// <summary>
        /// Determina il baricentro del poligono.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public G2dPunto Baricentro()
        {
            G2dPunto c = default(G2dPunto);
            // Only the centroid is returned. The area value produced by the same call is not used.
            G2d.CentroidePoli(m_v, NumVertici, ref c);
            return c;
        }

        /// <summary>
        /// Momenti statici.
        /// </summary>
        /// <param name="p0"></param>
        /// <param name="Sx"></param>
        /// <param name="Sy"></param>
        /// <remarks></remarks>
        public void MomStatici(G2dPunto p0, ref double Sx, ref double Sy)
        {
            G2d.MomStaticiPoli(m_v, NumVertici, p0, ref Sx, ref Sy);
        }

        /// <summary>
        /// Momenti di inerzia centrali.
        /// </summary>
        /// <param name="Jx"></param>
        /// <param name="Jy"></param>
        /// <param name="Jxy"></param>
        /// <remarks></remarks>
        public void MomInerziaCen(ref double Jx, ref double Jy, ref double Jxy)
        {
            G2d.MomInerziaPoli(m_v, NumVertici, ref Jx, ref Jy, ref Jxy);
        }

        /// <summary>
        /// Test di punto interno al poligono.
        /// </summary>
        /// <param name="p"></param>
        /// <returns></returns>
        /// <remarks></remarks>
        public bool Contiene(G2dPunto p)
        {
            bool antior;
            // The sign of PuntoInPoli is read against the orientation. Inside means a positive
            // result for a counterclockwise polygon or a negative one for a clockwise polygon.
            int pos = G2d.PuntoInPoli(m_v, NumVertici, p);
            antior = Antiorario;
            if (pos > 0 && antior ||
                pos < 0 && !antior)
                return true;
            return false;
        }

        /// <summary>
        /// Calcola il punto generico sul poligono.
        /// </summary>
        /// <param name="t">Indice nel poligono.</param>
        /// <returns></returns>
        /// <remarks></remarks>
        public G2dPunto Punto(double t)
        {
            // A parameter outside 0..1 returns the first vertex.
            if (t < 0.0d || t > 1.0d)
            {
                return m_v[0];
            }

            double ls, pr, sp;
            int i;
            double Ptot = Perimetro();
            pr = 0.0d;
            sp = 0.0d;
            G2dPunto p = default(G2dPunto);
            checked
            {
                // Walks the sides, accumulating each one's fraction of the perimeter. In a unit
                // square (perimeter 4), t = 0.3 passes side 1 (sp = 0.25) and stops on side 2 at 4
                // × (0.3 − 0.25) / 1 = 0.2 along it.
                for (i = 1; i <= m_v.Numero - 1; i++)
                {
                    ls = Math.Sqrt(G2d.DistanzaPuntoPunto2(m_v[i - 1], m_v[i]));
                    sp += ls / Ptot;
                    if (sp >= t)
                        return G2d.PuntoMedio(m_v[i - 1], m_v[i], Ptot * (t - pr) / ls);
                    pr = sp;
                }
            }

            // Reached only if rounding leaves the accumulated fraction below t. It returns a
            // default point.
            return p;
        }

        int IG2dLinea.PcNum
        {
            get
            {
                return NumVertici;
            }
        }

        G2dPunto IG2dLinea.this[int i]
        {
            get
            {
                return this[i];
            }

            set
            {
                this[i] = value;
            }
        }

        /// <summary>
        /// Distanza dal poligono.
        /// </summary>
        /// <param name="p"></param>
        /// <returns></returns>
        /// <remarks></remarks>
        public double Distanza(G2dPunto p)
        {
            double dd = 0.0d;
            int i = 0;
            // LatoVicino returns a squared distance. The root is taken only when a side was found;
            // with no sides the result stays double.MaxValue.
            LatoVicino(p, ref i, ref dd);
            if (i > -1)
                dd = Math.Sqrt(dd);
            return dd;
        }

        /// <summary>
        /// Proiezione di un punto sul lato culminante al poligono.
        /// </summary>
        /// <param name="p">Punto generico.</param>
        /// <param name="ppr">Punto proiezione.</param>
        /// <returns>True se il punto di proiezione e' interno al segmento.</returns>
        /// <remarks></remarks>
        public bool Proietta(G2dPunto p, ref G2dPunto ppr)
        {
            double d2 = 0.0d;
            int i = 0;
            LatoVicino(p, ref i, ref d2);
            if (i > -1)
            {
                return G2d.ProiettaPuntoSuSegmento(m_v[i], m_v[checked(i + 1)], p, ref ppr);
            }

            // With no sides, the projection is the point itself and false is returned.
            ppr = p.Clone();
            return false;
        }

        /// <summary>
        /// Test di polilinea intersecata da segmento.
        /// </summary>
        /// <param name="p0"></param>
        /// <param name="p1"></param>
        /// <returns></returns>
        /// <remarks></remarks>
        public bool Interseca(G2dPunto p0, G2dPunto p1)
        {
            return G2d.IntersecaPoligonoSegmento(m_v, NumVertici, p0, p1);
        }

        /// <summary>
        /// Test di intersezione del poligono con un segmento.
        /// </summary>
        /// <param name="p0"></param>
        /// <param name="p1"></param>
        /// <param name="ip"></param>
        /// <returns></returns>
        /// <remarks></remarks>
        public int Interseca(G2dPunto p0, G2dPunto p1, G2dInsPunti ip)
        {
            return G2d.IntersecaPoligonoSegmento(m_v, NumVertici, p0, p1, ip);
        }

        /// <summary>
        /// Test di intersezione con una retta infinita.
        /// </summary>
        /// <param name="pr"></param>
        /// <param name="vr"></param>
        /// <param name="rag"></param>
        /// <returns></returns>
        public bool Interseca(G2dPunto pr, G2dVettore vr, bool rag = false)
        {
            return G2d.IntersecaPoligonoRetta(m_v, NumVertici, pr, vr, rag);
        }

        /// <summary>
        /// Test di intersezione con una retta infinita.
        /// </summary>
        /// <param name="pr"></param>
        /// <param name="vr"></param>
        /// <param name="ip"></param>
        /// <param name="rag"></param>
        /// <returns></returns>
        public int Interseca(G2dPunto pr, G2dVettore vr, G2dInsPunti ip, bool rag = false)
        {
            return G2d.IntersecaPoligonoRetta(m_v, NumVertici, pr, vr, ip, rag);
        }

        /// <summary>
        /// Test di intersezione con un arco.
        /// </summary>
        /// <param name="c"></param>
        /// <param name="p0"></param>
        /// <param name="p1"></param>
        /// <returns></returns>
        public bool Interseca(G2dPunto c, G2dPunto p0, G2dPunto p1)
        {
            return G2d.IntersecaPoligonoArco(m_v, NumVertici, c, p0, p1);
        }

        /// <summary>
        /// Test di intersezione con un arco.
        /// </summary>
        /// <param name="c"></param>
        /// <param name="p0"></param>
        /// <param name="p1"></param>
        /// <param name="ip"></param>
        /// <returns></returns>
        public int Interseca(G2dPunto c, G2dPunto p0, G2dPunto p1, G2dInsPunti ip)
        {
            return G2d.IntersecaPoligonoArco(m_v, NumVertici, c, p0, p1, ip);
        }

        ///--------------------------------------------------------------------
        /// <summary>
        /// Verifica intersezione con una polilinea.
        /// </summary>
        /// <param name="lin">Polilinea culminante.</param>
        /// <remarks>
        /// Viene utilizzata G2dPolilinea.Interseca(G2dPunto, G2dPunto, G2dInsPunti),
        /// quindi anche le intersezioni ai vertici vengono considerate quando la
        /// culminante è costituita da più segmenti e non è chiusa.
        /// </remarks>
        ///--------------------------------------------------------------------
        public bool Interseca(IG2dLinea lin)
        {
            checked
            {
                // Tests each side as a segment against the other line and stops at the first hit.
                for (int i = 1, loopTo = m_v.Numero - 1; i <= loopTo; i++)
                {
                    if (lin.Interseca(m_v[i - 1], m_v[i]))
                        return true;
                }
            }

            return false;
        }

        ///--------------------------------------------------------------------
        /// <summary>
        /// Calcola i punti di intersezione con una polilinea.
        /// </summary>
        /// <param name="lin">Polilinea culminante.</param>
        /// <param name="ip">Insieme dei punti di intersezione.</param>
        /// <returns>Numero dei punti.</returns>
        /// <remarks>
        /// Viene utilizzata G2dPolilinea.Interseca(G2dPunto, G2dPunto, G2dInsPunti),
        /// quindi anche le intersezioni ai vertici vengono considerate quando la
        /// culminante è costituita da più segmenti e non è chiusa.
        /// </remarks>
        ///--------------------------------------------------------------------
        public int Interseca(IG2dLinea lin, G2dInsPunti ip)
        {
            int nmt = 0;
            checked
            {
                for (int i = 1, loopTo = m_v.Numero - 1; i <= loopTo; i++)
                {
                    var n = lin.Interseca(m_v[i - 1], m_v[i], ip);
                    // Only the points added by this side are examined. Those equal to the side's
                    // end vertex are removed, because the next side reports the same point from
                    // its start, so a crossing at a vertex is counted once.
                    int k = Math.Max(ip.Numero - n, 0);
                    while (k < ip.Numero)
                    {
                        if (m_v[i].Equals(ip[k]))
                        {
                            ip.Elimina(k);
                            n -= 1;
                        }
                        else
                        {
                            k += 1;
                        }
                    }

                    nmt += n;
                }
            }

            return nmt;
        }

        /// <summary>
        /// Test semplicità.
        /// </summary>
        /// <returns>True se non ci sono auto-intersezioni.</returns>
        /// <remarks></remarks>
        public bool Semplice()
        {
            return G2d.SemplicePoli(m_v, NumVertici);
        }

        /// <summary>
        /// Calcola l'ingombro del poligono in direzione v.
        /// </summary>
        /// <param name="pr">Punto della retta di riferimento.</param>
        /// <param name="vr">Direzione della retta.</param>
        /// <returns>Ingombro(secondo un vers v)</returns>
        /// <remarks>
        /// Il calcolo dell'ingombro viene effettuato intersecando il poligono chiuso con
        /// la retta di riferimento.
        /// Se la retta non interseca il poligono l'ingombro e' nullo.
        /// Se la retta interseca il poligono un numero dispari di volte (errore) l'ingombro
        /// e' calcolato tra la prima e l'ultima intersezione.
        /// </remarks>
        public double Larghezza(G2dPunto pr, G2dVettore vr)
        {
            // A null direction has no width.
            if (vr.Nullo())
                return 0.0d;
            var ip = new G2dInsPunti();
            double dd;
            int n = G2d.IntersecaPoligonoRetta(m_v, NumVertici, pr, vr, ip, false);
            if (n <= 1)
                return 0.0d;
            // Sorts the intersections along vr. Each consecutive pair then bounds a chord that
            // lies either inside or outside the polygon.
            ip.OrdinaDirezioneCres(vr);
            dd = 0.0d;
            checked
            {
                // Adds only the chords whose midpoint is inside. Intersections at 0, 2, 5 and 6
                // along the line with inside midpoints 1 and 5.5 give 2 + 1 = 3.
                for (int i = 0, loopTo = ip.Numero - 2; i <= loopTo; i++)
                {
                    var ppm = G2d.PuntoMedio(ip[i], ip[i + 1], 0.5d);
                    if (Contiene(ppm))
                    {
                        // calcola la distanza tra ii e ii+1
                        double ld = G2d.DistanzaPuntoPunto2(ip[i], ip[i + 1]);
                        dd += Math.Sqrt(ld);
                    }
                }
            }

            return dd;
        }

        /// <summary>
        /// Calcola la poligonale aperta internamente al poligono e in una determinata direzione.
        /// </summary>
        /// <param name="pr">Punto della retta di riferimento.</param>
        /// <param name="vr">Direzione della retta.</param>
        /// <returns>Polilinea aperta interna.</returns>
        /// <remarks>
        /// Il calcolo della poli-linea viene effettuato intersecando il poligono chiuso con
        /// la retta di riferimento.
        /// Se il numero delle intersezioni e' minore di 2 oppure il primo segmento interno 
        /// alla polilinea interseca con il punto di origine restituisce 'Nothing'.
        /// Se la retta interseca il poligono un numero dispari di volte (errore), la polilinea
        /// e' calcolata tra la prima e l'ultima intersezione.
        /// </remarks>
        public G2dPolilinea Apri(G2dPunto pr, G2dVettore vr)
        {
            int n, imin;
            G2dPunto p0 = default(G2dPunto), p1 = default(G2dPunto);
            double dd, dmin;

            // array indici vertici adiacenti all'intersezione = indici lati in intersezione
            var ivi = new G2dInsPunti();
            var ii = new SdaVetInteri();
            // Fewer than 3 entries means there is no side to cut.
            if (m_v.Numero < 3)
            {
                return null;
            }

            checked
            {
                // A hit equal to the side's end vertex is skipped, so a vertex hit is reported
                // only once, by the side starting there. ii keeps the side index of each hit.
                for (int i = 0, loopTo = m_v.Numero - 2; i <= loopTo; i++)
                {
                    // calcola le intersezioni
                    n = G2d.IntersecaSegmentoRaggio(m_v[i], m_v[i + 1], pr, vr, ref p0, ref p1);
                    if (n == 1 && !p0.Equals(m_v[i + 1]))
                    {
                        ivi.Aggiungi(p0);
                        ii.Aggiungi(i);
                    }
                }
            }

            imin = 0;
            if (ivi.Numero <= 0)
            {
                return null;
            }

            // Picks the hit nearest to pr by squared distance. On equal distances the first one
            // found is kept.
            if (ivi.Numero > 1)
            {
                dd = G2d.DistanzaPuntoPunto2(pr, ivi[0]);
                dmin = dd;
                imin = 0;
                checked
                {
                    for (int j = 1, loopTo1 = ivi.Numero - 1; j <= loopTo1; j++)
                    {
                        dd = G2d.DistanzaPuntoPunto2(pr, ivi[j]);
                        if (dd < dmin)
                        {
                            dmin = dd;
                            imin = j;
                        }
                    }
                }
            }
            else
            {
                imin = 0;
            }

            return ApriInPunto(ii[imin], ivi[imin]);
        }

        /// <summary>
        /// Spezza il poligono in corrispondenza di un segmento che interseca.
        /// </summary>
        /// <param name="p0">Estremo del intersecante.</param>
        /// <param name="p1">Estremo del intersecante.</param>
        /// <remarks>
        /// Vengono inseriti i vertici nei punti di intersezione trovati.
        /// </remarks>
        public void Spezza(G2dPunto p0, G2dPunto p1)
        {
            int i;
            G2dPunto ip0 = default(G2dPunto), ip1 = default(G2dPunto);
            checked
            {
                // m_v.Numero is read again on every pass because insertions lengthen the list.
                for (i = 0; i < m_v.Numero - 1; i++)
                {
                    int n = G2d.IntersecaSegmenti(p0, p1, m_v[i], m_v[i + 1], ref ip0, ref ip1);
                    if (n == 1)
                    {
                        // i is advanced past the inserted point so the new half-side is not tested
                        // again.
                        m_v.Inserisci(ip0, i + 1);
                        i += 1;
                    }
                    else if (n == 2)
                    {
                        // aggiunge i due punti in ordine dal piu' vicino al piu' lontano rispetto al vertice i
                        double d0 = G2d.DistanzaPuntoPunto2(m_v[i], ip0);
                        double d1 = G2d.DistanzaPuntoPunto2(m_v[i], ip1);
                        // Both points go to the same index, so the one inserted last comes first.
                        // The nearer point is inserted last and ends up next to vertex i.
                        if (d0 < d1)
                        {
                            m_v.Inserisci(ip1, i + 1);
                            m_v.Inserisci(ip0, i + 1);
                        }
                        else
                        {
                            m_v.Inserisci(ip0, i + 1);
                            m_v.Inserisci(ip1, i + 1);
                        }

                        // Skips the two inserted vertices.
                        i += 2;
                    }
                }
            }
        }

        /// <summary>
        /// Calcola la trasportata del poligono nel suo piano a distanza l.
        /// </summary>
        /// <param name="l">Distanza del traspprto.</param>
        /// <param name="dx">True = Trasporto ortogonale a dx, altrimenti a sx.</param>
        /// <returns></returns>
        /// <remarks></remarks>
        public G2dPoligono Trasportato(double l, bool dx)
        {
            if (NumVertici < 3)
                return null;
            var T = new G2dPoligono(NumVertici);
            // The offset must produce one point for every stored entry, including the closing one.
            // Otherwise the result is null.
            if (checked(G2d.TrasportaPunti(m_v, T.m_v, NumVertici + 1, l, dx) != NumVertici + 1))
                return null;
            T.m_orm = true;
            return T;
        }

        /// <summary>
        /// Ricerca del vertice piu' vicino.
        /// </summary>
        /// <param name="p">Punto di riferimento.</param>
        /// <param name="ind">Indice vertice vicino.</param>
        /// <param name="d2">Distanza quadratica del vertice vicino.</param>
        /// <remarks></remarks>
        public void VerticeVicino(G2dPunto p, ref int ind, ref double d2)
        {
            m_v.PuntoVicino(p, ref ind, ref d2);
        }

        /// <summary>
        /// Determina il lato con il punto piu' vicino a quello passato.
        /// </summary>
        /// <param name="p"></param>
        /// <param name="ind"></param>
        /// <param name="d2"></param>
        /// <remarks>
        /// Il lato è individuato dall'indice del suo primo vertice.
        /// </remarks>
        public void LatoVicino(G2dPunto p, ref int ind, ref double d2)
        {
            // With no sides ind stays -1 and d2 stays double.MaxValue. Callers check ind > -1
            // before using either value.
            d2 = double.MaxValue;
            ind = -1;
            checked
            {
                for (int i = 0, loopTo = m_v.Numero - 2; i <= loopTo; i++)
                {
                    // Side i runs from m_v[i] to m_v[i + 1]. Only the first strictly smaller
                    // distance wins, so on ties the lower index is kept.
                    double d = G2d.DistanzaPuntoSegmento2(p, m_v[i], m_v[i + 1]);
                    if (d < d2)
                    {
                        ind = i;
                        d2 = d;
                    }
                }
            }
        }

        /// <summary>
        /// Trova lato + punto di minima distanza.
        /// </summary>
        /// <param name="p">Punto di riferimento.</param>
        /// <param name="indl">Segmento + Vicino.</param>
        /// <param name="indv">Punto poligono vicino.</param>
        /// <param name="d2">Distanza quadratica minima.</param>
        /// <remarks></remarks>
        public void LatoVicino(G2dPunto p, ref int indl, ref int indv, ref double d2)
        {
            LatoVicino(p, ref indl, ref d2);
            indv = indl;
            checked
            {
                // Moves to the nearer end of the side. indv can equal NumVertici, which is the
                // closing entry and the same point as vertex 0.
                if (indl >= 0 && G2d.DistanzaPuntoPunto2(p, m_v[indl]) > G2d.DistanzaPuntoPunto2(p, m_v[indl + 1]))
                    indv += 1;
            }
        }

        /// <summary>
        /// Determina il vertice del poligono a sud-ovest.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int VerticeInfDes()
        {
            if (m_v.Numero < 3)
                return -1;
            // The search range includes the closing entry, so vertex 0 can be returned either as 0
            // or as Numero - 1.
            return m_v.PuntoInfDes(0, checked(m_v.Numero - 1));
        }

        /// <summary>
        /// Determina il vertice del poligono a sud-est.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int VerticeInfSin()
        {
            if (m_v.Numero < 3)
                return -1;
            return m_v.PuntoInfSin(0, checked(m_v.Numero - 1));
        }

        /// <summary>
        /// Determina il vertice del poligono a nord-est.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int VerticeSupDes()
        {
            if (m_v.Numero < 3)
                return -1;
            return m_v.PuntoSupDes(0, checked(m_v.Numero - 1));
        }

        /// <summary>
        /// Determina il vertice del poligono a nord-ovest.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int VerticeSupSin()
        {
            if (m_v.Numero < 3)
                return -1;
            return m_v.PuntoSupSin(0, checked(m_v.Numero - 1));
        }

        /// <summary>
        /// Determina il vertice del poligono a ovest-sud.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int VerticeDesInf()
        {
            if (m_v.Numero < 3)
                return -1;
            return m_v.PuntoDesInf(0, checked(m_v.Numero - 1));
        }

        /// <summary>
        /// Determina il vertice del poligono a est-sud.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int VerticeSinInf()
        {
            if (m_v.Numero < 3)
                return -1;
            return m_v.PuntoSinInf(0, checked(m_v.Numero - 1));
        }

        /// <summary>
        /// Determina il vertice del poligono a ovest-nord.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int VerticeDesSup()
        {
            if (m_v.Numero < 3)
                return -1;
            return m_v.PuntoDesSup(0, checked(m_v.Numero - 1));
        }

        /// <summary>
        /// Determina il vertice del poligono a est-nord.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int VerticeSinSup()
        {
            if (m_v.Numero < 3)
                return -1;
            return m_v.PuntoSinSup(0, checked(m_v.Numero - 1));
        }

        /// <summary>
        /// Cambia l'indice del vertice iniziale del poligono.
        /// </summary>
        /// <param name="ind">Nuovo vertice iniziale del poligono.</param>
        /// <remarks></remarks>
        public void CambiaIndiceIniziale(int ind)
        {
            if (m_v.Numero < 3)
                return;
            // Shifts all entries, including the closing one, by -ind. The closing entry is then
            // rewritten from the new first vertex to keep the polygon closed.
            m_v.TraslaIndici(0, checked(m_v.Numero - 1), checked(0 - ind));
            m_v[checked(m_v.Numero - 1)] = m_v[0];
        }

        /// <summary>
        /// Elimina i vertici ripetuti nella lista dei punti gestita.
        /// </summary>
        /// <remarks></remarks>
        public void EliminaVerticiConsecutiviUguali()
        {
            // Fewer than 3 entries is already degenerate, so the polygon is cleared.
            if (m_v.Numero < 3)
            {
                Svuota();
                return;
            }

            m_v.EliminaConsecutiviUguali();
            if (m_v.Numero <= 0)
                return;
            // A single survivor is duplicated so the polygon keeps a closing entry.
            if (m_v.Numero == 1)
            {
                // aggiunge il secondo punto se no e' vuoto
                m_v.Aggiungi(m_v[0]);
                m_orm = true;
                return;
            }

            // The closing entry may have been merged away or may differ, so it is rewritten from
            // the first vertex.
            m_v[checked(m_v.Numero - 1)] = m_v[0]; // ultimo vertice coincidente col primo
        }

        ///-------------------------------------------------------------
        /// <summary>
        /// Elimina i vertici ripetuti nella lista dei punti gestita.
        /// </summary>
        /// <param name="prec">Precisione per il confronto dei punti.</param>
        /// <remarks>
        /// Vengono eliminati i punti consecutivi con distanza inferiore alla precisione.
        /// </remarks>
        ///-------------------------------------------------------------
        public void EliminaVerticiConsecutiviUguali(double prec)
        {
            // Same as the exact overload, but points closer than prec count as equal.
            if (m_v.Numero < 3)
            {
                Svuota();
                return;
            }

            m_v.EliminaConsecutiviUguali(prec);
            if (m_v.Numero <= 0)
                return;
            if (m_v.Numero == 1)
            {
                // aggiunge il secondo punto se no e' vuoto
                m_v.Aggiungi(m_v[0]);
                m_orm = true;
                return;
            }

            m_v[checked(m_v.Numero - 1)] = m_v[0]; // ultimo vertice coincidente col primo
        }

        /// <summary>
        /// Elimina i vertici allineati nella lista dei punti del poligono.
        /// </summary>
        public void EliminaVerticiAllineati()
        {
            // The default tolerance is float.Epsilon widened to double, so only vertices that are
            // collinear to the last bit are removed.
            EliminaVerticiAllineati(float.Epsilon);
        }

        /// <summary>
        /// Elimina i vertici allineati nella lista dei punti del poligono.
        /// </summary>
        /// <param name="prec">Precisione per il confronto dei punti.</param>
        /// <remarks></remarks>
        public void EliminaVerticiAllineati(double prec)
        {
            int ip, i0, i1;
            double area;
            // At least 3 vertices (4 entries) are needed. Otherwise the polygon is cleared.
            if (m_v.Numero < 4)
            {
                Svuota();
            }
            else
            {
                checked
                {
                    ip = 0;
                    while (ip < m_v.Numero - 1 && m_v.Numero >= 4)
                    {
                        // Neighbours wrap around without using the closing entry. With 5 entries,
                        // ip = 0 uses i0 = 3 and i1 = 1, and ip = 3 uses i1 = 0.
                        i0 = ip - 1;
                        if (i0 < 0)
                            i0 = m_v.Numero - 1 + i0;
                        i1 = ip + 1;
                        if (i1 > m_v.Numero - 2)
                            i1 -= m_v.Numero - 1;

                        // test area negativa (per versi diversi delle sequenze di punti)
                        area = Math.Abs(G2d.AreaTriangolo2(m_v[i0], m_v[i1], m_v[ip]));
                        if (area <= prec)
                        {
                            // elimina il punto per il prolungamento del lato
                            m_v.Elimina(ip);
                            // Removing vertex 0 requires the closing entry to be copied from the
                            // new first vertex.
                            if (ip == 0)
                                m_v[checked(m_v.Numero - 1)] = m_v[0];
                        }
                        else
                        {
                            // passa al punto successivo
                            ip += 1;
                        }
                    }
                }

                // Removing collinear vertices may leave fewer than 3, and then the polygon is
                // cleared.
                if (m_v.Numero < 4)
                    Svuota();
            }
        }

        /// <summary>
        /// Determina il rettangolo di area minima circoscritto al poligono.
        /// </summary>
        /// <returns>Quadrilatero rettangolare circoscritto.</returns>
        public G2dQuadrilatero RettangoloAreaMin()
        {
            // The fourth argument tells RettangoloCircoscrittoAreaMin whether the polygon is
            // clockwise. A false return gives a null result.
            G2dPunto pA = default(G2dPunto), pB = default(G2dPunto), pC = default(G2dPunto), pD = default(G2dPunto);

            // calcola il rettangolo di ingombro di area minima circoscritto
            if (!G2d.RettangoloCircoscrittoAreaMin(m_v, NumVertici, !Antiorario, ref pA, ref pB, ref pC, ref pD))
                return null;

            // identifica il punto di partenza per la numerazione in senso antiorario
            var pp = new G2dPunto[4];
            pp[0] = pA;
            pp[1] = pB;
            pp[2] = pC;
            pp[3] = pD;
            // Rotates the corners so the one chosen by IndicePuntoInfSin comes first, while the
            // cyclic order is kept.
            int ii = G2d.IndicePuntoInfSin(pp, 0, 4);
            Sda.VetTraslaElementi(pp, 0, 4, checked(0 - ii));

            return new G2dQuadrilatero(pp[0], pp[1], pp[2], pp[3]);
        }

        #endregion

        #region " Orientamento "

        /// <summary>
        /// Lazy evaluation. The orientation is computed once and then reused until a vertex
        /// changes.
        /// </summary>
        private void OriCalcola()
        {
            if (!m_orm)
                return;
            m_ori = G2d.OrientamentoPoli(m_v, NumVertici);
            m_orm = false;
        }

        /// <summary>
        /// Reverses the vertices and negates the cached sign instead of recomputing it. A zero
        /// stays zero.
        /// </summary>
        private void OriInverti()
        {
            G2d.InvertiPoli(m_v, NumVertici);
            m_ori = checked(0 - m_ori);
        }

        #endregion

        ///--------------------------------------------------------------------
        /// <summary>
        /// Crea la poli-linea da una intersezione.
        /// </summary>
        /// <param name="iseg">Indice del punto di intersezione.</param>
        /// <param name="pint">Punto di intersezione.</param>
        /// <returns>Poli-linea.</returns>
        ///--------------------------------------------------------------------
        private G2dPolilinea ApriInPunto(int iseg, G2dPunto pint)
        {
            // Builds an open line that starts and ends at the cut point and runs once around the
            // polygon.
            var pl = new G2dPolilinea();

            // l'intersezione avviene nel vertice del punto
            if (pint.Equals(m_v[iseg]))
            {
                // The cut falls on vertex iseg, so the line starts and ends at that vertex.
                AggiungiVerticiDaIndici(iseg, iseg, pl);
            }
            // l'intersezione avviene nel vertice successivo
            else if (pint.Equals(m_v[checked(iseg + 1)]))
            {
                checked
                {
                    AggiungiVerticiDaIndici(iseg + 1, iseg + 1, pl);
                }
            }
            // il punto di intersezione è interno al lato: aggiunge il punto in cima al segmento
            else
            {
                // The cut lies inside side iseg. The line goes from the cut point through vertices
                // iseg + 1 … iseg and back to the cut point.
                pl.Aggiungi(pint);
                AggiungiVerticiDaIndici(checked(iseg + 1), iseg, pl);
                pl.Aggiungi(pint);
            }

            return pl;
        }

        private void AggiungiVerticiDaIndici(int i0, int i1, G2dPolilinea pol)
        {
            checked
            {
                // The modulo folds the closing index onto 0. The walk wraps from Numero - 2 to 0
                // and never uses the closing entry.
                int i0x = i0 % (m_v.Numero - 1);
                int i1x = i1 % (m_v.Numero - 1);
                // When the start and end indices are equal, the start is emitted first so the walk
                // makes a full turn. With 4 vertices and i0 = i1 = 2 the output is 2, 3, 0, 1, 2.
                if (i0x == i1x)
                {
                    pol.Aggiungi(m_v[i0x]);
                    if (i0x == m_v.Numero - 2)
                        i0x = 0;
                    else
                        i0x += 1;
                }

                while (i0x != i1x)
                {
                    pol.Aggiungi(m_v[i0x]);
                    if (i0x == m_v.Numero - 2)
                        i0x = 0;
                    else
                        i0x += 1;
                }

                pol.Aggiungi(m_v[i1x]);
            }
        }

        #region " ICloneable, Equals "

        object System.ICloneable.Clone()
        {
            return this.Clone();
        }

        /// <summary>
        /// Duplicazione.
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public G2dPoligono Clone()
        {
            // The point list is deep copied. The cached orientation fields are copied as they are
            // and stay valid for the same points.
            var pc = (G2dPoligono)MemberwiseClone();
            pc.m_v = m_v.Clone();
            return pc;
        }

        public override bool Equals(object obj)
        {
            if (obj is null)
            {
                return false;
            }

            if (!(obj is G2dPoligono))
                return false;
            var b = (G2dPoligono)obj;
            // Polygons are equal when their stored points are equal. The orientation cache is not
            // compared.
            if (!object.Equals(m_v, b.m_v))
                return false;
            return true;
        }

        public static bool operator ==(G2dPoligono a, G2dPoligono b)
        {
            if (a is null)
            {
                return b is null;
            }

            return a.Equals(b);
        }

        public static bool operator !=(G2dPoligono a, G2dPoligono b)
        {
            return !(a == b);
        }

        #endregion

        #region " IXmlConvertibile "

        ///--------------------------------------------------------------------
        /// <summary>
        /// Converte i dati in formato XML.
        /// </summary>
        /// <param name="wrt">XmlWriter da utilizzare.</param>
        /// <param name="ns_uri">URI del namespace.</param>
        ///--------------------------------------------------------------------
        public void ConvertiInXml(System.Xml.XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("G2dPoligono", ns_uri);
            // The version attribute is written in the given namespace and checked when the XML is
            // read back.
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            m_v.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }

        ///--------------------------------------------------------------------
        /// <summary>
        /// Ripristina i dati da un formato XML.
        /// </summary>
        /// <param name="rdr">XmlReader da utilizzare.</param>
        /// <param name="ns_uri">URI del namespace.</param>
        ///--------------------------------------------------------------------
        public void ConvertiDaXml(System.Xml.XmlReader rdr, string ns_uri)
        {
            // The reader must be on a G2dPoligono element. Its first attribute must be versione
            // with the value 1.0, or an exception is thrown.
            if (rdr.NodeType != System.Xml.XmlNodeType.Element || (rdr.LocalName ?? "") != "G2dPoligono")
                throw new ErrXmlConvNomeElementoException("G2dPoligono", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || (rdr.LocalName ?? "") != "versione")
                throw new ErrXmlConvAttributoMancanteException("G2dPoligono", "versione");
            if ((rdr.Value ?? "") != "1.0")
                throw new ErrXmlConvVersioneException("G2dPoligono", rdr.Value);
            rdr.MoveToElement();
            int lvlthis = rdr.Depth;
            rdr.Read(); // muove all'attributo o all'elemento successivo
            // An empty element ends here and the current points are left unchanged.
            if (rdr.Depth <= lvlthis)
                return;
            // The points are about to be replaced, so the orientation must be recomputed.
            m_orm = true;
            // Skips text, whitespace and comments until the child element holding the points. If
            // the element closes before that, nothing is read.
            while (rdr.NodeType != System.Xml.XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= lvlthis)
                    return;
            }

            m_v.ConvertiDaXml(rdr, ns_uri);
            // Leaves the reader past the end of this element, whatever the point reader consumed.
            XmlConv.XmlEsciDaElemento(rdr, lvlthis);
        }

        /// <summary>
        /// Nome dell'elemento XML.
        /// </summary>
        /// <param name="ns_prefix">Prefisso di namespace da utilizzare.</param>
        /// <returns>Nome elemento XML comprensivo del prefisso.</returns>
        public static string NomeElementoXml(string ns_prefix)
        {
            if (string.IsNullOrEmpty(ns_prefix))
            {
                return "G2dPoligono";
            }

            return ns_prefix + ":G2dPoligono";
        }

        #endregion

    }
}
