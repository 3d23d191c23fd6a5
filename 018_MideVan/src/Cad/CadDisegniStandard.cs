using System;
using System.Drawing;

namespace MideVan {
    /// <summary>
    /// Disegni standard composti con gli elementi di un <see cref="ICadDisegno"/>: grafici
    /// cartesiani di serie di valori e di punti isolati.
    /// </summary>
    public static class CadDisegniStandard {
        /// <summary>
        /// Dati generali di un grafico: origine e assi (le lunghezze degli assi sono le
        /// dimensioni del grafico nel disegno), valori sugli assi e titoli.
        /// </summary>
        public sealed class DatiGrafico {
            public G2dPunto Origine = G2dPunto.Zero;
            public G2dVettore AsseX = G2dVettore.VersoreIx;
            public G2dVettore AsseY = G2dVettore.VersoreJy;
            public int NumeroDecimaliX = 2;
            public int NumeroDecimaliY = 2;
            /// <summary>Se True sono scritti anche i valori intermedi dell'asse, con la griglia.</summary>
            public bool ValoriIntermediX = true;
            public bool ValoriIntermediY = true;
            public string Titolo = string.Empty;
            public string TitoloX = string.Empty;
            public string TitoloY = string.Empty;
            /// <summary>Se True è evidenziato e scritto il valore massimo di ogni serie.</summary>
            public bool PuntiNotevoli = true;
        }

        /// <summary>
        /// Serie di punti (x, y) unita da una linea.
        /// </summary>
        public sealed class DatiSerie {
            public double[] X;
            public double[] Y;
            public Color ColoreLinea;
            public Color ColorePunti;
            public string Nome;
            /// <summary>Cifre decimali dei valori scritti della serie; -1 quelle dell'asse y.</summary>
            public int NumeroDecimali;

            public DatiSerie(double[] x, double[] y, Color colLinea, Color colPunti, string nome, int ndec = -1) {
                X = x;
                Y = y;
                ColoreLinea = colLinea;
                ColorePunti = colPunti;
                Nome = nome;
                NumeroDecimali = ndec;
            }
        }

        /// <summary>
        /// Punto isolato, con linee di richiamo agli assi, testo e area sottesa facoltativi.
        /// </summary>
        public sealed class DatiPallino {
            public double X;
            public double Y;
            public Color Colore = Color.Black;
            /// <summary>Linea di richiamo orizzontale fino all'asse y.</summary>
            public bool LineaX;
            /// <summary>Linea di richiamo verticale fino all'asse x.</summary>
            public bool LineaY;
            public string Testo = string.Empty;
            /// <summary>Larghezza (in unità x) del rettangolo tra il punto e l'asse x; 0 nessuno.</summary>
            public double LarghezzaAreaSottesaY;
        }

        /// <summary>
        /// Disegna un grafico cartesiano con le serie e i punti dati.
        /// </summary>
        /// <param name="stTrAssi">Stile tratto di assi e serie.</param>
        /// <param name="stTeValori">Stile testo dei valori sugli assi e dei nomi delle serie.</param>
        /// <param name="stTrPallini">Stile tratto dei punti isolati e delle loro linee.</param>
        /// <param name="stTePallini">Stile testo dei punti isolati.</param>
        /// <param name="stTeTitolo">Stile testo del titolo.</param>
        /// <param name="stTeTitoloX">Stile testo del titolo dell'asse x.</param>
        /// <param name="stTeTitoloY">Stile testo del titolo dell'asse y.</param>
        /// <param name="stTrZero">Stile tratto delle linee dello zero.</param>
        /// <param name="stTrGriglia">Stile tratto della griglia dei valori intermedi.</param>
        /// <param name="stTrSfondo">Stile tratto del bordo dello sfondo.</param>
        /// <param name="stReSfondo">Stile retino dello sfondo.</param>
        public static void DisegnaGrafico(DatiGrafico g, DatiSerie[] serie, DatiPallino[] pallini, ICadDisegno dis,
            int stTrAssi, int stTeValori, int stTrPallini, int stTePallini, int stTeTitolo, int stTeTitoloX, int stTeTitoloY,
            int stTrZero, int stTrGriglia, int stTrSfondo, int stReSfondo) {
            // intervallo dei valori: l'asse y comprende sempre lo zero
            double x0 = double.MaxValue, x1 = double.MinValue, y0 = 0.0, y1 = 0.0;
            foreach (DatiSerie s in serie) {
                int n = Math.Min(s.X.Length, s.Y.Length);
                for (int i = 0; i < n; i++) {
                    x0 = Math.Min(x0, s.X[i]); x1 = Math.Max(x1, s.X[i]);
                    y0 = Math.Min(y0, s.Y[i]); y1 = Math.Max(y1, s.Y[i]);
                }
            }
            foreach (DatiPallino p in pallini) {
                x0 = Math.Min(x0, p.X); x1 = Math.Max(x1, p.X);
                y0 = Math.Min(y0, p.Y); y1 = Math.Max(y1, p.Y);
            }
            if (x0 > x1) { x0 = 0.0; x1 = 1.0; }
            if (x1 == x0) { x0 -= 0.5; x1 += 0.5; }
            if (y1 == y0) y1 = y0 + 1.0;

            Func<double, double, G2dPunto> pt = (x, y) =>
                g.Origine + ((x - x0) / (x1 - x0)) * g.AsseX + ((y - y0) / (y1 - y0)) * g.AsseY;
            G2dVettore vx = g.AsseX, vy = g.AsseY;
            vx.Versore();
            vy.Versore();
            double angx = vx.Angolo();
            double htv = AltezzaTesto(dis, stTeValori, g);

            // sfondo e assi
            G2dPoligono sf = new G2dPoligono(4);
            sf[0] = g.Origine;
            sf[1] = g.Origine + g.AsseX;
            sf[2] = g.Origine + g.AsseX + g.AsseY;
            sf[3] = g.Origine + g.AsseY;
            dis.AggiungiPoligono(sf, string.Empty, Color.Black, stTrSfondo, stReSfondo);
            dis.AggiungiSegmento(pt(x0, y0), pt(x1, y0), string.Empty, Color.Black, stTrAssi);
            dis.AggiungiSegmento(pt(x0, y0), pt(x0, y1), string.Empty, Color.Black, stTrAssi);
            if (y0 < 0.0 && y1 > 0.0) dis.AggiungiSegmento(pt(x0, 0.0), pt(x1, 0.0), string.Empty, Color.Black, stTrZero);
            if (x0 < 0.0 && x1 > 0.0) dis.AggiungiSegmento(pt(0.0, y0), pt(0.0, y1), string.Empty, Color.Black, stTrZero);

            // valori sugli assi, con la griglia per quelli intermedi
            foreach (double x in ValoriAsse(x0, x1, g.ValoriIntermediX)) {
                if (x != x0 && x != x1) dis.AggiungiSegmento(pt(x, y0), pt(x, y1), string.Empty, Color.Black, stTrGriglia);
                dis.AggiungiTesto(pt(x, y0) - (0.5 * htv) * vy, Math.Round(x, g.NumeroDecimaliX).ToString("F" + Math.Max(g.NumeroDecimaliX, 0)),
                    angx, G2d.Allineamento.SottoCentro, string.Empty, Color.Black, stTeValori);
            }
            foreach (double y in ValoriAsse(y0, y1, g.ValoriIntermediY)) {
                if (y != y0 && y != y1) dis.AggiungiSegmento(pt(x0, y), pt(x1, y), string.Empty, Color.Black, stTrGriglia);
                dis.AggiungiTesto(pt(x0, y) - (0.5 * htv) * vx, Math.Round(y, g.NumeroDecimaliY).ToString("F" + Math.Max(g.NumeroDecimaliY, 0)),
                    angx, new G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.Centro), string.Empty, Color.Black, stTeValori);
            }

            // serie
            foreach (DatiSerie s in serie) {
                int n = Math.Min(s.X.Length, s.Y.Length);
                if (n <= 0) continue;
                G2dPolilinea pl = new G2dPolilinea();
                int imax = 0;
                for (int i = 0; i < n; i++) {
                    pl.Aggiungi(pt(s.X[i], s.Y[i]));
                    if (s.Y[i] > s.Y[imax]) imax = i;
                }
                dis.AggiungiPolilinea(pl, string.Empty, s.ColoreLinea, stTrAssi);
                if (!string.IsNullOrEmpty(s.Nome))
                    dis.AggiungiTesto(pl[n - 1] + (0.5 * htv) * vx, s.Nome, angx,
                        new G2d.Allineamento(G2d.AllinOriz.Sinistra, G2d.AllinVert.Centro), string.Empty, s.ColoreLinea, stTeValori);
                if (g.PuntiNotevoli) {
                    int nd = s.NumeroDecimali >= 0 ? s.NumeroDecimali : Math.Max(g.NumeroDecimaliY, 0);
                    dis.AggiungiCerchio(pl[imax], 0.25 * htv, string.Empty, s.ColorePunti, stTrAssi);
                    dis.AggiungiTesto(pl[imax] + (0.5 * htv) * vy, Math.Round(s.Y[imax], nd).ToString("F" + nd), angx,
                        G2d.Allineamento.SopraCentro, string.Empty, s.ColorePunti, stTeValori);
                }
            }

            // punti isolati
            foreach (DatiPallino p in pallini) {
                G2dPunto pp = pt(p.X, p.Y);
                if (p.LarghezzaAreaSottesaY > 0.0) {
                    double w = 0.5 * p.LarghezzaAreaSottesaY;
                    G2dPoligono ar = new G2dPoligono(4);
                    ar[0] = pt(Math.Max(p.X - w, x0), Math.Max(0.0, y0));
                    ar[1] = pt(Math.Min(p.X + w, x1), Math.Max(0.0, y0));
                    ar[2] = pt(Math.Min(p.X + w, x1), p.Y);
                    ar[3] = pt(Math.Max(p.X - w, x0), p.Y);
                    dis.AggiungiPoligono(ar, string.Empty, p.Colore, stTrPallini, -1);
                }
                if (p.LineaX) dis.AggiungiSegmento(pt(x0, p.Y), pp, string.Empty, p.Colore, stTrPallini);
                if (p.LineaY) dis.AggiungiSegmento(pt(p.X, y0), pp, string.Empty, p.Colore, stTrPallini);
                dis.AggiungiCerchio(pp, 0.25 * htv, string.Empty, p.Colore, stTrPallini);
                if (!string.IsNullOrEmpty(p.Testo))
                    dis.AggiungiTesto(pp + (0.5 * htv) * vy, p.Testo, angx, G2d.Allineamento.SopraCentro, string.Empty, p.Colore, stTePallini);
            }

            // titoli
            if (!string.IsNullOrEmpty(g.Titolo))
                dis.AggiungiTesto(g.Origine + g.AsseY + 0.5 * g.AsseX + (0.5 * htv) * vy, g.Titolo, angx,
                    G2d.Allineamento.SopraCentro, string.Empty, Color.Black, stTeTitolo);
            if (!string.IsNullOrEmpty(g.TitoloX))
                dis.AggiungiTesto(g.Origine + 0.5 * g.AsseX - (2.0 * htv) * vy, g.TitoloX, angx,
                    G2d.Allineamento.SottoCentro, string.Empty, Color.Black, stTeTitoloX);
            if (!string.IsNullOrEmpty(g.TitoloY))
                dis.AggiungiTesto(g.Origine + 0.5 * g.AsseY - (2.0 * htv + 0.5 * htv * Math.Max(g.NumeroDecimaliY + 3, 1)) * vx, g.TitoloY,
                    vy.Angolo(), G2d.Allineamento.SopraCentro, string.Empty, Color.Black, stTeTitoloY);
        }

        /// <summary>
        /// Valori da scrivere su un asse: gli estremi e, se richiesti, i multipli interni di un
        /// passo "tondo" (1, 2 o 5 per una potenza di 10) che divide l'intervallo in circa 5 parti.
        /// </summary>
        private static double[] ValoriAsse(double v0, double v1, bool intermedi) {
            System.Collections.Generic.List<double> l = new System.Collections.Generic.List<double>();
            l.Add(v0);
            if (intermedi) {
                double p = Math.Pow(10.0, Math.Floor(Math.Log10((v1 - v0) / 5.0)));
                double r = (v1 - v0) / 5.0 / p;
                double passo = (r >= 5.0 ? 5.0 : r >= 2.0 ? 2.0 : 1.0) * p;
                for (double v = Math.Floor(v0 / passo + 1.0) * passo; v < v1 - 0.25 * passo; v += passo)
                    if (v > v0 + 0.25 * passo) l.Add(v);
            }
            l.Add(v1);
            return l.ToArray();
        }

        /// <summary>
        /// Altezza reale del testo dello stile di indice ind; se lo stile non c'è, un
        /// cinquantesimo della lunghezza dell'asse x.
        /// </summary>
        private static double AltezzaTesto(ICadDisegno dis, int ind, DatiGrafico g) {
            CadStileTesto st = dis.Stili.StileTesto(ind);
            if (st == null) return g.AsseX.Modulo / 50.0;
            return dis.LunghezzaRealeDaStile(st.Testo.Altezza, st.DimensioniStile);
        }
    }
}
