/*
 * Draws a statistical diagram into an ICadDisegno. OpzioniGrafico holds the chart size, scale
 * coefficients, titles and colours, and derives every text height and line thickness from
 * Larghezza and Altezza. DisegnaValoriCaratteristici first creates or updates named styles through
 * the CreaSt helpers, whose names are built from Prefisso. It then works out the x range from the
 * sample indices and the optional characteristic values, samples the density curves of the two
 * distributions, and builds dots from the sample either by classes or by distinct values. Marker
 * dots for xk05, xmed and xk95 are added before everything goes to
 * CadDisegniStandard.DisegnaGrafico. When the range has zero width it draws a framed box with a
 * message instead.
 */
using System;
using System.Collections.Generic;
using System.Drawing;

namespace MideVan
{
    /// <summary>
    /// Funzioni per il disegno di Diagrammi Statistici
    /// </summary>
    public static class StatDisegnoCad
    {
        /// <summary>
        /// Opzioni per la grafica dei Diagrammi
        /// </summary>
        public class OpzioniGrafico
        {
            /// <summary>
            /// Coefficiente per correggere i valori di X
            /// </summary>
            private double _CoefValoriX;

            /// <summary>
            /// Plotted X values are the data values multiplied by this. Densities are evaluated
            /// back at the unscaled x and divided by it, so stretching the axis does not change the
            /// plotted area.
            /// </summary>
            public double CoefValoriX
            {
                get { return _CoefValoriX; }
                set { _CoefValoriX = value; }
            }

            /// <summary>
            /// Coefficiente per correggere i valori di Y (dopo CoefValoriX)
            /// </summary>
            private double _CoefValoriY;

            /// <summary>
            /// Plotted densities and dot heights are multiplied by this after the CoefValoriX
            /// division, so the area under every curve scales by this factor.
            /// </summary>
            public double CoefValoriY
            {
                get { return _CoefValoriY; }
                set { _CoefValoriY = value; }
            }

            /// <summary>
            /// Numero di punti da utilizzare nel grafico
            /// </summary>
            private int _NumeroPunti;

            /// <summary>
            /// Sets the number of x samples for the density curves. The step divides by NumeroPunti
            /// - 1, so values below 2 do not give a finite step. The default 81 gives 80 equal
            /// intervals.
            /// </summary>
            public int NumeroPunti
            {
                get { return _NumeroPunti; }
                set { _NumeroPunti = value; }
            }

            /// <summary>
            /// Numero di classi nel diagramma (0=diagramma di ogni valore quotato)
            /// </summary>
            private int _NumeroClassi;

            /// <summary>
            /// Any value above zero groups the sample into that many equal-width classes over the
            /// plotted range. Zero or a negative value plots one dot for each distinct sample
            /// value.
            /// </summary>
            public int NumeroClassi
            {
                get { return _NumeroClassi; }
                set { _NumeroClassi = value; }
            }

            /// <summary>
            /// Prefisso da utilizzarsi per i simboli grafici generati dal programma
            /// </summary>
            private string _Prefisso;

            /// <summary>
            /// Forms the start of every style name, such as Prefisso + "_Grafico". A style already
            /// in the drawing under that name is reused and its settings are overwritten, so charts
            /// sharing a prefix share styles.
            /// </summary>
            public string Prefisso
            {
                get { return _Prefisso; }
                set { _Prefisso = value; }
            }

            /// <summary>
            /// Origine del grafico
            /// </summary>
            private G2dPunto _Origine;

            /// <summary>
            /// Marks the lower-left corner of the chart frame. The X axis runs right for Larghezza
            /// and the Y axis runs up for Altezza.
            /// </summary>
            public G2dPunto Origine
            {
                get { return _Origine; }
                set { _Origine = value; }
            }

            /// <summary>
            /// Larghezza visibile del grafico
            /// </summary>
            private double _Larghezza;

            /// <summary>
            /// Besides the frame width, this is averaged with Altezza to size all line thicknesses.
            /// </summary>
            public double Larghezza
            {
                get { return _Larghezza; }
                set { _Larghezza = value; }
            }

            /// <summary>
            /// Altezza visibile del grafico
            /// </summary>
            private double _Altezza;

            /// <summary>
            /// Besides the frame height, this sets every text height (Altezza / 15 or / 20) and
            /// half of the thickness average.
            /// </summary>
            public double Altezza
            {
                get { return _Altezza; }
                set { _Altezza = value; }
            }

            /// <summary>
            /// Coefficiente per modificare le grandezze dei testi
            /// </summary>
            private double _CoefficienteTesti;

            /// <summary>
            /// Multiplies every computed text height.
            /// </summary>
            public double CoefficienteTesti
            {
                get { return _CoefficienteTesti; }
                set { _CoefficienteTesti = value; }
            }

            /// <summary>
            /// Coefficiente per modificare la grandezza delle linee (e dei tratteggi)
            /// </summary>
            private double _CoefficienteLinee;

            /// <summary>
            /// Multiplies every computed line thickness. Dash lengths follow, because they are
            /// proportional to thickness.
            /// </summary>
            public double CoefficienteLinee
            {
                get { return _CoefficienteLinee; }
                set { _CoefficienteLinee = value; }
            }

            /// <summary>
            /// Titolo del grafico
            /// </summary>
            private string _TitoloDiagramma;

            public string TitoloDiagramma
            {
                get { return _TitoloDiagramma; }
                set { _TitoloDiagramma = value; }
            }

            /// <summary>
            /// Titolo dell'asse X
            /// </summary>
            private string _TitoloAsseX;

            public string TitoloAsseX
            {
                get { return _TitoloAsseX; }
                set { _TitoloAsseX = value; }
            }

            /// <summary>
            /// Titolo dell'asse Y
            /// </summary>
            private string _TitoloAsseY;

            public string TitoloAsseY
            {
                get { return _TitoloAsseY; }
                set { _TitoloAsseY = value; }
            }

            /// <summary>
            /// Colore pallini del campione
            /// </summary>
            private Color _ColoreDatiCampione;

            public Color ColoreDatiCampione
            {
                get { return _ColoreDatiCampione; }
                set { _ColoreDatiCampione = value; }
            }

            /// <summary>
            /// Colore grafico per la distribuzione della popolazione
            /// </summary>
            private Color _ColoreGraficoPopolazione;

            public Color ColoreGraficoPopolazione
            {
                get { return _ColoreGraficoPopolazione; }
                set { _ColoreGraficoPopolazione = value; }
            }

            /// <summary>
            /// Colore grafico per la distribuzione della media
            /// </summary>
            private Color _ColoreGraficoMedia;

            public Color ColoreGraficoMedia
            {
                get { return _ColoreGraficoMedia; }
                set { _ColoreGraficoMedia = value; }
            }

            /// <summary>
            /// Variabili da utilizzare per il disegno del grafico
            /// </summary>
            public OpzioniGrafico()
                : base()
            {
                // With these defaults the chart is 16 by 12, AltezzaTestoGrafico gives 12 / 20 =
                // 0.6 and SpessoreLineaGrafico gives 0.5 * (16 + 12) / 150 ≈ 0.093.
                CoefValoriX = 1.0;
                CoefValoriY = 1.0;
                NumeroPunti = 81;
                NumeroClassi = 0;
                Prefisso = "Stat";
                Origine = G2dPunto.Zero;
                Larghezza = 16.0;
                Altezza = 12.0;
                CoefficienteTesti = 1.0;
                CoefficienteLinee = 1.0;
                TitoloDiagramma = "Diagramma";
                TitoloAsseX = "Asse X";
                TitoloAsseY = "Asse Y";
                ColoreDatiCampione = Color.Blue;
                ColoreGraficoPopolazione = Color.Green;
                ColoreGraficoMedia = Color.Red;
            }

            /// <summary>
            /// Calcola la altezza dei testi del grafico
            /// </summary>
            public double AltezzaTestoGrafico()
            {
                // Uses one twentieth of the chart height, the same value as AltezzaTesto2 and
                // AltezzaTesto3.
                double res = this.Altezza / 20.0;
                return res * CoefficienteTesti;
            }

            /// <summary>
            /// Calcola lo spessore delle linee generiche del grafico
            /// </summary>
            public double SpessoreLineaGrafico()
            {
                // Takes the mean of width and height divided by 150, so the defaults give 14 / 150
                // ≈ 0.093. This is the thickest of the four line sizes.
                double res = (0.5 * (this.Larghezza + this.Altezza)) / 150.0;
                return res * CoefficienteLinee;
            }

            /// <summary>
            /// Calcola lo spessore delle linee e dei tratteggi dello zero del grafico
            /// </summary>
            public double SpessoreLinea0()
            {
                // Divides the same mean by 300, half the main line thickness; the defaults give ≈
                // 0.047.
                double res = (0.5 * (this.Larghezza + this.Altezza)) / 300.0;
                return res * CoefficienteLinee;
            }

            /// <summary>
            /// Calcola lo spessore delle linee e dei tratteggi delle linee ausiliarie nel grafico
            /// </summary>
            public double SpessoreLineaI()
            {
                // Divides by 400, making this the thinnest line; the defaults give 0.035.
                double res = (0.5 * (this.Larghezza + this.Altezza)) / 400.0;
                return res * CoefficienteLinee;
            }

            /// <summary>
            /// Calcola lo spessore delle linee di sfondo del grafico
            /// </summary>
            public double SpessoreLineaSfondo()
            {
                // Divides by 200; the defaults give 0.07.
                double res = (0.5 * (this.Larghezza + this.Altezza)) / 200.0;
                return res * CoefficienteLinee;
            }

            /// <summary>
            /// Calcola la altezza dei testi di tipo Titolo1 del grafico
            /// </summary>
            public double AltezzaTesto1()
            {
                // Uses one fifteenth of the height, making this the largest text; the defaults
                // give 0.8.
                double res = this.Altezza / 15.0;
                return res * CoefficienteTesti;
            }

            /// <summary>
            /// Calcola la altezza dei testi di tipo Titolo2 del grafico
            /// </summary>
            public double AltezzaTesto2()
            {
                double res = this.Altezza / 20.0;
                return res * CoefficienteTesti;
            }

            /// <summary>
            /// Calcola la altezza dei testi di tipo Titolo3 del grafico
            /// </summary>
            public double AltezzaTesto3()
            {
                double res = this.Altezza / 20.0;
                return res * CoefficienteTesti;
            }
        }

        /// <summary>
        /// Disegna i valori caratteristici di una espressione
        /// </summary>
        public static void DisegnaValoriCaratteristici
        (
            StatIndici si,
            IStatDistribuzione dmed,
            IStatDistribuzione dpop,
            double? xk05,
            double? xmed,
            double? xk95,
            ICadDisegno dis,
            OpzioniGrafico opz
        )
        {
            // Creates the styles first, then computes the range and the data. It draws either the
            // degenerate box or the full chart. The three nullable values are optional
            // characteristic values that widen the range and add labelled vertical markers.
            CadDisegniStandard.DatiGrafico g =
                new CadDisegniStandard.DatiGrafico();
            List<CadDisegniStandard.DatiPallino> che_pallini;
            List<CadDisegniStandard.DatiSerie> che_serie;
            int esfondo;
            int estgr, estr0, estr, estrg, estre, esttt, esttx, esty;
            int i;

            // Line and text styles live in separate collections, so one name can serve a line
            // style and a text style at once. The same holds for "_Sfondo" below.
            estgr = CreaStTrGrafico(dis, opz.Prefisso + "_Grafico", opz);
            estrg = CreaStTeGrafico(dis, opz.Prefisso + "_Grafico", opz);
            estr0 = CreaStTrLinea0(dis, opz.Prefisso + "_Linea0", opz);
            estr = CreaStTrLineaI(dis, opz.Prefisso + "_LineaI", opz);
            esttt = CreaStTeTitolo1(dis, opz.Prefisso + "_Titoli1", opz);
            esttx = CreaStTeTitolo2(dis, opz.Prefisso + "_Titoli2", opz);
            esty = CreaStTeTitolo3(dis, opz.Prefisso + "_Titoli3", opz);

            // The background uses a line style with a solid black fill and a hatch style with a
            // solid WhiteSmoke fill.
            esfondo = CreaStTrSfondo(dis, opz.Prefisso + "_Sfondo", opz);
            estre = CreaStReSfondo(dis, opz.Prefisso + "_Sfondo", opz);

            g.Origine = opz.Origine;
            g.AsseX = G2dVettore.VersoreIx * opz.Larghezza;
            g.AsseY = G2dVettore.VersoreJy * opz.Altezza;
            // X labels use one decimal and Y labels two. NumeroDecimaliX also rounds the value
            // shown in the degenerate message.
            g.NumeroDecimaliX = 1;
            g.ValoriIntermediX = false;
            g.NumeroDecimaliY = 2;
            g.ValoriIntermediY = false;
            g.Titolo = opz.TitoloDiagramma;
            g.TitoloX = opz.TitoloAsseX;
            g.TitoloY = opz.TitoloAsseY;

            double[] x;
            double dx;

            // The range covers the wider of the sample min..max and the mean ± 2 standard
            // deviations. Example: min 10, max 20, mean 15, deviation 4 gives 7..23.
            double xminv = Math.Min(
                si.IndiciPosizione.Minimo, si.IndiciPosizione.MediaAritmetica - 2.0 * si.IndiciVariabilita.ScartoQuadraticoMedioN);
            double xmaxv = Math.Max(
                si.IndiciPosizione.Massimo, si.IndiciPosizione.MediaAritmetica + 2.0 * si.IndiciVariabilita.ScartoQuadraticoMedioN);

            // xk05 can only lower the minimum and xk95 can only raise the maximum. xmed may move
            // either end.
            if (xk05 != null)
                xminv = Math.Min(xminv, (double)xk05);
            if (xmed != null)
            {
                xminv = Math.Min(xminv, (double)xmed);
                xmaxv = Math.Max(xmaxv, (double)xmed);
            }
            if (xk95 != null)
                xmaxv = Math.Max(xmaxv, (double)xk95); 

            // A zero-width range occurs when every input collapses to one value. No x samples are
            // made, and the same test at the next branch picks the message box.
            if (xmaxv == xminv)
            {
                x = null;
            }
            else
            {
                // Example: range 7..23 with 81 points gives dx = 0.2, so x[0] = 7 and x[80] = 23,
                // each times CoefValoriX. The array length NumeroPunti - 1 + 1 equals NumeroPunti.
                dx = (xmaxv - xminv) / (opz.NumeroPunti - 1);
                x = new double[opz.NumeroPunti - 1 + 1];
                for (int i1 = 0, loopTo = opz.NumeroPunti - 1; i1 <= loopTo; i1++)
                    x[i1] = (xminv + (dx * i1)) * opz.CoefValoriX;
            }

            che_serie = new List<CadDisegniStandard.DatiSerie>();
            double maxyv;
            if (xmaxv == xminv)
            {
                // The polygon traces the chart frame counter-clockwise from Origine and is drawn
                // with the background styles.
                G2dPoligono q = new G2dPoligono(4);
                q[0] = g.Origine;
                q[1] = g.Origine + g.AsseX;
                q[2] = g.Origine + g.AsseX + g.AsseY;
                q[3] = g.Origine + g.AsseY;
                dis.AggiungiPoligono(q, string.Empty, Color.Black, esfondo, estre);
                if (!string.IsNullOrEmpty(g.Titolo))
                {
                    // The title is anchored at the midpoint of the top edge with above-centre
                    // alignment.
                    G2dPunto cp = g.Origine + g.AsseY + (0.5 * g.AsseX);
                    double ang = G2d.Angolo(g.Origine + g.AsseY + G2dVettore.VersoreIx, cp, g.Origine + g.AsseY);
                    dis.AggiungiTesto(cp, g.Titolo, ang, G2d.Allineamento.SopraCentro, string.Empty, Color.Black, esttt);
                }
                if (!string.IsNullOrEmpty(g.TitoloX))
                {
                    G2dPunto cp = g.Origine + (0.5 * g.AsseX);
                    // The style height is converted from its size mode to a real drawing length
                    // before it is used as an offset.
                    double alt = dis.Stili.StileTesto(esttx).Testo.Altezza;
                    alt = dis.LunghezzaRealeDaStile(alt, dis.Stili.StileTesto(esttx).DimensioniStile);
                    // Places the X title one text height below the midpoint of the bottom edge,
                    // moving along the unit vector opposite to AsseY.
                    G2dVettore vs = -1.0 * g.AsseY;
                    vs.Versore();
                    cp = cp + (alt * vs);
                    double ang = G2d.Angolo(g.Origine + G2dVettore.VersoreIx, g.Origine + g.AsseX, g.Origine);
                    dis.AggiungiTesto(cp, g.TitoloX, ang, G2d.Allineamento.SottoCentro, string.Empty, Color.Black, esttx);
                }
                // Builds a multi-line message naming the parameter when TitoloX is set. The single
                // value is scaled by CoefValoriX and rounded; xminv 5 with coefficient 1 prints
                // "5".
                System.Text.StringBuilder sb = new System.Text.StringBuilder();
                sb.AppendLine("Analisi non significativa");
                sb.AppendLine("il parametro");
                if (!string.IsNullOrEmpty(g.TitoloX))
                    sb.AppendLine(g.TitoloX);
                sb.AppendLine("assume ovunque");
                sb.AppendLine("il valore");
                sb.Append(string.Format("{0}", Math.Round(xminv * opz.CoefValoriX, g.NumeroDecimaliX)));
                // The text box fills the whole frame: width q1.x - q0.x equals Larghezza and
                // height q3.y - q0.y equals Altezza.
                dis.AggiungiCasellaTesto(q[0], q[1].x - q[0].x, q[3].y - q[0].y, sb.ToString(), 0.0, G2d.Allineamento.Centrato, Cad.MCAdattamento.Riduci, G2d.MarginiRett.Zero, string.Empty, Color.Black, esttt);
            }
            else
            {
                // Holds the highest density across both curves, which later sets the marker
                // heights. It stays 0 when both distributions are null.
                maxyv = 0.0;
                if (dpop != null)
                {
                    double[] yp = new double[opz.NumeroPunti - 1 + 1];
                    for (int i1 = 0, loopTo1 = opz.NumeroPunti - 1; i1 <= loopTo1; i1++)
                    {
                        // Evaluates the density at the original x, then multiplies by CoefValoriY
                        // and divides by CoefValoriX. Example: with CoefValoriX = 1000, a density
                        // of 0.5 plots as 0.0005, keeping the area under the curve at CoefValoriY.
                        yp[i1] = (dpop.Densita(x[i1] / opz.CoefValoriX) * opz.CoefValoriY) / opz.CoefValoriX;
                        maxyv = Math.Max(maxyv, yp[i1]);
                    }
                    che_serie.Add(new CadDisegniStandard.DatiSerie(x, yp, opz.ColoreGraficoPopolazione, opz.ColoreGraficoPopolazione, "Distribuzione Normale Campione", 2));
                }
                if (dmed != null)
                {
                    double[] ym = new double[opz.NumeroPunti - 1 + 1];
                    for (int i1 = 0, loopTo2 = opz.NumeroPunti - 1; i1 <= loopTo2; i1++)
                    {
                        ym[i1] = (dmed.Densita(x[i1] / opz.CoefValoriX) * opz.CoefValoriY) / opz.CoefValoriX;
                        maxyv = Math.Max(maxyv, ym[i1]);
                    }
                    che_serie.Add(new CadDisegniStandard.DatiSerie(x, ym, opz.ColoreGraficoMedia, opz.ColoreGraficoMedia, "Distribuzione Student Media", 2));
                }

                if (opz.NumeroClassi > 0)
                {
                    // Each class dot height is relative frequency / class width, a histogram
                    // density comparable with the curves. Example: 5 classes over 7..23 give width
                    // 3.2, and a frequency of 0.25 gives Y ≈ 0.078.
                    double dcl = ((xmaxv - xminv) / opz.NumeroClassi);
                    StatClasse[] cl = si.Raggruppa(xminv, xmaxv, opz.NumeroClassi);
                    che_pallini = new List<CadDisegniStandard.DatiPallino>(cl.Length + 2);
                    for (int i1 = 0, loopTo3 = cl.Length - 1; i1 <= loopTo3; i1++)
                    {
                        che_pallini.Add(new CadDisegniStandard.DatiPallino());
                        che_pallini[che_pallini.Count - 1].Colore = opz.ColoreDatiCampione;
                        che_pallini[che_pallini.Count - 1].X = cl[i1].ValoreCentrale * opz.CoefValoriX;
                        che_pallini[che_pallini.Count - 1].Y = (((cl[i1].FrequenzaRelativa / dcl) * opz.CoefValoriY) / opz.CoefValoriX);
                        che_pallini[che_pallini.Count - 1].LineaX = false;
                        che_pallini[che_pallini.Count - 1].LineaY = false;
                        che_pallini[che_pallini.Count - 1].Testo = string.Empty;
                        // Records the class width in plotted units, so that Y times this width
                        // gives back the scaled relative frequency.
                        che_pallini[che_pallini.Count - 1].LarghezzaAreaSottesaY = dcl * opz.CoefValoriX;
                    }
                }
                else
                {
                    che_pallini = new List<CadDisegniStandard.DatiPallino>(si.CampioneOrdinato.Count + 2);
                    for (i = 0; i <= si.CampioneOrdinato.Count - 1; i++)
                    {
                        // The sample is ordered, so equal values are adjacent; a new dot is
                        // started only when the value changes and repeats add to the same dot. The
                        // comparison scales the value exactly like the stored X.
                        if (che_pallini.Count <= 0 || (double)si.CampioneOrdinato[i] * opz.CoefValoriX != che_pallini[che_pallini.Count - 1].X)
                        {
                            che_pallini.Add(new CadDisegniStandard.DatiPallino());
                            che_pallini[che_pallini.Count - 1].LineaX = false;
                            che_pallini[che_pallini.Count - 1].LineaY = false;
                            che_pallini[che_pallini.Count - 1].Testo = string.Empty;
                            che_pallini[che_pallini.Count - 1].Colore = opz.ColoreDatiCampione;
                            che_pallini[che_pallini.Count - 1].X = (double)si.CampioneOrdinato[i] * opz.CoefValoriX;
                            che_pallini[che_pallini.Count - 1].Y = 0.0;
                        }
                        // Each sample adds 1/n, so after the loop a dot's Y is the relative
                        // frequency of its value, scaled by CoefValoriY / CoefValoriX.
                        che_pallini[che_pallini.Count - 1].Y += ((1.0 / si.CampioneOrdinato.Count) * opz.CoefValoriY) / opz.CoefValoriX;
                    }
                    // Turns frequencies into densities by spreading each distinct value over the
                    // mean spacing (max - min) / k. Example: 4 distinct values in 10..20 give
                    // ycoef 0.4; frequency 0.25 becomes Y 0.1 with width 2.5, and 0.1 * 2.5 =
                    // 0.25.
                    double ycoef = che_pallini.Count / (si.IndiciPosizione.Massimo - si.IndiciPosizione.Minimo);
                    for (int i1 = 0, loopTo4 = che_pallini.Count - 1; i1 <= loopTo4; i1++)
                    {
                        che_pallini[i1].Y *= ycoef;
                        che_pallini[i1].LarghezzaAreaSottesaY = opz.CoefValoriX / ycoef;
                    }
                }

                // Each marker draws a vertical line (LineaY) with a two-line label: the name, then
                // the scaled value with one decimal. Example: xk05 = 12.345 gives "Xk,05" and
                // "12.3". The xk05 and xk95 markers sit at maxyv and xmed at half of it.
                if (xk05 != null)
                {
                    che_pallini.Add(new CadDisegniStandard.DatiPallino());
                    che_pallini[che_pallini.Count - 1].LineaX = false;
                    che_pallini[che_pallini.Count - 1].LineaY = true;
                    che_pallini[che_pallini.Count - 1].Testo = string.Format("Xk,05{1}{0:N1}", (double)xk05 * opz.CoefValoriX, Environment.NewLine);
                    che_pallini[che_pallini.Count - 1].Colore = Color.Black;
                    che_pallini[che_pallini.Count - 1].X = (double)xk05 * opz.CoefValoriX;
                    che_pallini[che_pallini.Count - 1].Y = maxyv;
                }
                if (xmed != null)
                {
                    che_pallini.Add(new CadDisegniStandard.DatiPallino());
                    che_pallini[che_pallini.Count - 1].LineaX = false;
                    che_pallini[che_pallini.Count - 1].LineaY = true;
                    che_pallini[che_pallini.Count - 1].Testo = string.Format("Xmed{1}{0:N1}", (double)xmed * opz.CoefValoriX, Environment.NewLine);
                    che_pallini[che_pallini.Count - 1].Colore = Color.Black;
                    che_pallini[che_pallini.Count - 1].X = (double)xmed * opz.CoefValoriX;
                    che_pallini[che_pallini.Count - 1].Y = 0.5 * maxyv;
                }
                if (xk95 != null)
                {
                    che_pallini.Add(new CadDisegniStandard.DatiPallino());
                    che_pallini[che_pallini.Count - 1].LineaX = false;
                    che_pallini[che_pallini.Count - 1].LineaY = true;
                    che_pallini[che_pallini.Count - 1].Testo = string.Format("Xk,95{1}{0:N1}", (double)xk95 * opz.CoefValoriX, Environment.NewLine);
                    che_pallini[che_pallini.Count - 1].Colore = Color.Black;
                    che_pallini[che_pallini.Count - 1].X = (double)xk95 * opz.CoefValoriX;
                    che_pallini[che_pallini.Count - 1].Y = maxyv;
                }

                // Passes the series, the dots and all style indices. estrg and estr0 each fill two
                // style slots.
                CadDisegniStandard.DisegnaGrafico(g, che_serie.ToArray(), che_pallini.ToArray(), dis, estgr, estrg, estr0, estrg, esttt, esttx, esty, estr0, estr, esfondo, estre);
            }
        }

        /// <summary>
        /// Every CreaSt helper follows one pattern: look up the style by name, create it with base
        /// size 1 if it is missing, overwrite its settings from opz, and return its index. Sizes
        /// are floored at 0.001, so a zero or negative coefficient still gives a positive size.
        /// </summary>
        private static int CreaStTrGrafico(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            float s;
            CadStileTratto sta = null;
            if (!dis.Stili.ContieneStileTratto(nomest))
                sta = dis.Stili.AggiungiStileTratto(nomest, 1.0f, false);
            else
                sta = dis.Stili.StileTratto(nomest);
            s = Math.Max(Convert.ToSingle(opz.SpessoreLineaGrafico()), 0.001f);
            sta.Tratto.Spessore = s;
            // Paper size mode is the same one that LunghezzaRealeDaStile converts when the X title
            // offset is computed.
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.UsaRiempimento = false;
            return sta.Indice;
        }

        /// <summary>
        /// Creates or updates an Arial text style with a solid black fill, sized by
        /// AltezzaTestoGrafico. The same height sets the value labels handed to DisegnaGrafico.
        /// </summary>
        private static int CreaStTeGrafico(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            float h;
            CadStileTesto sta = null;
            if (!dis.Stili.ContieneStileTesto(nomest))
                sta = dis.Stili.AggiungiStileTesto(nomest, 1.0f, "Arial", false);
            else
                sta = dis.Stili.StileTesto(nomest);
            h = Math.Max(Convert.ToSingle(opz.AltezzaTestoGrafico()), 0.001f);
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.Testo.Altezza = h;
            sta.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno;
            sta.RiempimentoTesto.Colore = Color.Black;
            return sta.Indice;
        }

        private static int CreaStTrLinea0(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            float s;
            CadStileTratto sta = null;
            if (!dis.Stili.ContieneStileTratto(nomest))
                sta = dis.Stili.AggiungiStileTratto(nomest, 1.0f, false);
            else
                sta = dis.Stili.StileTratto(nomest);
            s = Math.Max(Convert.ToSingle(opz.SpessoreLinea0()), 0.001f);
            sta.Tratto.Spessore = s;
            // Dash and gap scale with thickness at a 2:1 ratio. With the defaults, s ≈ 0.047 gives
            // a dash of ≈ 0.23 and a gap of ≈ 0.12.
            sta.Tratto.Tratteggio = new float[] { 5.0f * s, 2.5f * s };
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.UsaRiempimento = false;
            return sta.Indice;
        }

        private static int CreaStTrLineaI(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            float s;
            CadStileTratto sta = null;
            if (!dis.Stili.ContieneStileTratto(nomest))
                sta = dis.Stili.AggiungiStileTratto(nomest, 1.0f, false);
            else
                sta = dis.Stili.StileTratto(nomest);
            s = Math.Max(Convert.ToSingle(opz.SpessoreLineaI()), 0.001f);
            sta.Tratto.Spessore = s;
            // Uses the same 5:2.5 dash ratio as the zero line but the thinner SpessoreLineaI
            // thickness.
            sta.Tratto.Tratteggio = new float[] { 5.0f * s, 2.5f * s };
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.UsaRiempimento = false;
            return sta.Indice;
        }

        /// <summary>
        /// Sizes the main title with AltezzaTesto1, the largest text. The degenerate message box
        /// also uses it.
        /// </summary>
        private static int CreaStTeTitolo1(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            float h;
            CadStileTesto sta = null;
            if (!dis.Stili.ContieneStileTesto(nomest))
                sta = dis.Stili.AggiungiStileTesto(nomest, 1.0f, "Arial", false);
            else
                sta = dis.Stili.StileTesto(nomest);
            h = Math.Max(Convert.ToSingle(opz.AltezzaTesto1()), 0.001f);
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.Testo.Altezza = h;
            sta.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno;
            sta.RiempimentoTesto.Colore = Color.Black;
            return sta.Indice;
        }

        /// <summary>
        /// Sizes the X title with AltezzaTesto2; the degenerate branch also reads this style's
        /// height to offset the X title.
        /// </summary>
        private static int CreaStTeTitolo2(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            float h;
            CadStileTesto sta = null;
            if (!dis.Stili.ContieneStileTesto(nomest))
                sta = dis.Stili.AggiungiStileTesto(nomest, 1.0f, "Arial", false);
            else
                sta = dis.Stili.StileTesto(nomest);
            h = Math.Max(Convert.ToSingle(opz.AltezzaTesto2()), 0.001f);
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.Testo.Altezza = h;
            sta.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno;
            sta.RiempimentoTesto.Colore = Color.Black;
            return sta.Indice;
        }

        /// <summary>
        /// Sizes the Y title with AltezzaTesto3, currently equal to AltezzaTesto2.
        /// </summary>
        private static int CreaStTeTitolo3(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            float h;
            CadStileTesto sta = null;
            if (!dis.Stili.ContieneStileTesto(nomest))
                sta = dis.Stili.AggiungiStileTesto(nomest, 1.0f, "Arial", false);
            else
                sta = dis.Stili.StileTesto(nomest);
            h = Math.Max(Convert.ToSingle(opz.AltezzaTesto3()), 0.001f);
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.Testo.Altezza = h;
            sta.RiempimentoTesto.Tipo = CadDatiTinta.TipoRetino.Pieno;
            sta.RiempimentoTesto.Colore = Color.Black;
            return sta.Indice;
        }

        /// <summary>
        /// Unlike the other line styles, this one turns on a solid black fill.
        /// </summary>
        private static int CreaStTrSfondo(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            float s;
            CadStileTratto sta = null;
            if (!dis.Stili.ContieneStileTratto(nomest))
                sta = dis.Stili.AggiungiStileTratto(nomest, 1.0f, false);
            else
                sta = dis.Stili.StileTratto(nomest);
            s = Math.Max(Convert.ToSingle(opz.SpessoreLineaSfondo()), 0.001f);
            sta.Tratto.Spessore = s;
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.UsaRiempimento = true;
            sta.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno;
            sta.Riempimento.Colore = Color.Black;
            return sta.Indice;
        }

        /// <summary>
        /// Takes no size from opz; it only sets paper mode and a solid WhiteSmoke fill for the
        /// frame background.
        /// </summary>
        private static int CreaStReSfondo(ICadDisegno dis, string nomest, OpzioniGrafico opz)
        {
            CadStileRetino sta = null;
            if (!dis.Stili.ContieneStileRetino(nomest))
                sta = dis.Stili.AggiungiStileRetino(nomest, false);
            else
                sta = dis.Stili.StileRetino(nomest);
            sta.DimensioniStile = Cad.DimensioniStile.Paper;
            sta.UsaRiempimento = true;
            sta.Riempimento.Tipo = CadDatiTinta.TipoRetino.Pieno;
            sta.Riempimento.Colore = Color.WhiteSmoke;
            return sta.Indice;
        }
    }
}
