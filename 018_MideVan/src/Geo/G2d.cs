using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Modulo G2d: funzioni di geometria piana (distanze, angoli, aree, intersezioni).
    /// </summary>
    /// <remarks>
    /// Convenzioni: gli angoli sono in radianti e positivi in senso antiorario; i poligoni sono
    /// passati come lista di punti v e numero di vertici n, con o senza il punto di chiusura;
    /// prec è la tolleranza sulle distanze.
    /// </remarks>
    public static class G2d
    {
        // tolleranza predefinita sulle distanze
        private const double PREC = 1e-08;

        /// <summary>
        /// Angolo retto [rad].
        /// </summary>
        public const double RAD90 = Math.PI / 2.0;

        /// <summary>
        /// Valore restituito dalle funzioni di intersezione in caso di errore.
        /// </summary>
        public const int IP_ERRORE = -1;

        #region " Tipi "

        /// <summary>
        /// Allineamento orizzontale di un testo rispetto al punto di inserimento.
        /// </summary>
        /// <remarks>I nomi dopo il primo di ogni valore sono sinonimi usati dai chiamanti.</remarks>
        public enum AllinOriz
        {
            Sinistra = -1,
            Centro = 0,
            Destra = 1,
            ScanPrecedente = 2,
            S = Sinistra, Left = Sinistra, Sinistrallinea = Sinistra,
            C = Centro, Centrato = Centro, center = Centro, al_centro = Centro,
            at_destra = Destra, Destrallinea = Destra
        }

        /// <summary>
        /// Allineamento verticale di un testo rispetto al punto di inserimento.
        /// </summary>
        /// <remarks>I nomi dopo il primo di ogni valore sono sinonimi usati dai chiamanti.</remarks>
        public enum AllinVert
        {
            Sotto = -1,
            Centro = 0,
            Sopra = 1,
            Base = 2,
            ScanPrecedente = 3,
            B = Sotto, Basso = Sotto, bottom = Sotto, in_basso = Sotto,
            C = Centro, Centrato = Centro, center = Centro, al_centro = Centro, Sinistrallinea = Centro, Destrallinea = Centro,
            A = Sopra, Alto = Sopra, up = Sopra, in_alto = Sopra,
            NellaLinea = Base, Baseline = Base,
            Indietro = ScanPrecedente
        }

        /// <summary>
        /// Allineamento di un testo: orizzontale e verticale.
        /// </summary>
        [Serializable]
        public struct Allineamento
        {
            private AllinOriz m_o;
            private AllinVert m_v;

            public Allineamento(AllinOriz o, AllinVert v)
            {
                m_o = o;
                m_v = v;
            }

            public AllinOriz Oriz
            {
                get { return m_o; }
                set { m_o = value; }
            }

            public AllinVert Vert
            {
                get { return m_v; }
                set { m_v = value; }
            }

            public static Allineamento Centrato { get { return new Allineamento(AllinOriz.Centro, AllinVert.Centro); } }
            public static Allineamento CentroSinistra { get { return new Allineamento(AllinOriz.Sinistra, AllinVert.Centro); } }
            public static Allineamento SopraSinistra { get { return new Allineamento(AllinOriz.Sinistra, AllinVert.Sopra); } }
            public static Allineamento SopraCentro { get { return new Allineamento(AllinOriz.Centro, AllinVert.Sopra); } }
            public static Allineamento SopraDestra { get { return new Allineamento(AllinOriz.Destra, AllinVert.Sopra); } }
            public static Allineamento SottoSinistra { get { return new Allineamento(AllinOriz.Sinistra, AllinVert.Sotto); } }
            public static Allineamento SottoCentro { get { return new Allineamento(AllinOriz.Centro, AllinVert.Sotto); } }
            public static Allineamento SottoDestra { get { return new Allineamento(AllinOriz.Destra, AllinVert.Sotto); } }
        }

        /// <summary>
        /// Margini interni di un rettangolo (caselle di testo).
        /// </summary>
        [Serializable]
        public struct MarginiRett
        {
            private double m_s, m_d, m_a, m_b;

            public MarginiRett(double sinistro, double destro, double alto, double basso)
            {
                m_s = sinistro;
                m_d = destro;
                m_a = alto;
                m_b = basso;
            }

            public static MarginiRett Zero
            {
                get { return new MarginiRett(0, 0, 0, 0); }
            }

            /// <summary>
            /// Margini tutti uguali a m.
            /// </summary>
            public static MarginiRett Uguali(double m)
            {
                return new MarginiRett(m, m, m, m);
            }

            public double Sinistro { get { return m_s; } }
            public double Destro { get { return m_d; } }
            public double Alto { get { return m_a; } }
            public double Basso { get { return m_b; } }
        }

        /// <summary>
        /// Forma di una sezione o di un'impronta.
        /// </summary>
        public enum Forma
        {
            Rettangolare,
            Circolare,
            Rettangolo = Rettangolare
        }

        /// <summary>
        /// Asse cartesiano di riferimento.
        /// </summary>
        public enum AsseCartesiano
        {
            AscQuadX,
            AscQuadY
        }

        #endregion

        #region " Distanze e punti "

        public static double DistanzaPuntoPunto(G2dPunto a, G2dPunto b)
        {
            return Math.Sqrt(DistanzaPuntoPunto2(a, b));
        }

        public static double DistanzaPuntoPunto2(G2dPunto a, G2dPunto b)
        {
            double dx = b.x - a.x;
            double dy = b.y - a.y;
            return dx * dx + dy * dy;
        }

        public static double DistanzaPuntoSegmento(G2dPunto p, G2dPunto a, G2dPunto b)
        {
            return Math.Sqrt(DistanzaPuntoSegmento2(p, a, b));
        }

        /// <summary>
        /// Distanza quadratica di p dal segmento ab (dal punto più vicino del segmento).
        /// </summary>
        public static double DistanzaPuntoSegmento2(G2dPunto p, G2dPunto a, G2dPunto b)
        {
            G2dVettore v = new G2dVettore(a, b);
            double l2 = v.Modulo2;
            if (l2 <= 0.0)
                return DistanzaPuntoPunto2(p, a);
            double t = new G2dVettore(a, p).ProdScal(v) / l2;
            if (t <= 0.0)
                return DistanzaPuntoPunto2(p, a);
            if (t >= 1.0)
                return DistanzaPuntoPunto2(p, b);
            return DistanzaPuntoPunto2(p, a + t * v);
        }

        /// <summary>
        /// Distanza di p dalla retta per pr di direzione vr.
        /// </summary>
        public static double DistanzaPuntoRetta(G2dPunto p, G2dPunto pr, G2dVettore vr)
        {
            double m = vr.Modulo;
            if (m <= 0.0)
                return DistanzaPuntoPunto(p, pr);
            return Math.Abs(vr.ProdVett(new G2dVettore(pr, p))) / m;
        }

        /// <summary>
        /// Punto del segmento ab di parametro t (0 in a, 1 in b); senza t il punto medio.
        /// </summary>
        public static G2dPunto PuntoMedio(G2dPunto a, G2dPunto b, double t = 0.5)
        {
            return new G2dPunto(a.x + t * (b.x - a.x), a.y + t * (b.y - a.y));
        }

        /// <summary>
        /// Punto del segmento ab di parametro t (0 in a, 1 in b).
        /// </summary>
        public static G2dPunto PuntoSuSegmento(G2dPunto a, G2dPunto b, double t)
        {
            return PuntoMedio(a, b, t);
        }

        /// <summary>
        /// Punto ottenuto ruotando pa attorno a cen dell'angolo ang.
        /// </summary>
        public static G2dPunto PuntoSuArco(G2dPunto cen, G2dPunto pa, double ang)
        {
            return cen + new G2dVettore(cen, pa).Ruotato(ang);
        }

        /// <summary>
        /// Punto di parametro t (0 in p0, 1 in p1) sull'arco di centro c percorso in senso
        /// antiorario da p0 a p1; il raggio è quello di p0.
        /// </summary>
        public static G2dPunto PuntoSuArcoCen2Pt(G2dPunto c, G2dPunto p0, G2dPunto p1, double t)
        {
            double ang = Angolo(p0, p1, c);
            if (ang <= 0.0)
                ang = 2.0 * Math.PI;
            return PuntoSuArco(c, p0, t * ang);
        }

        /// <summary>
        /// Punto a distanza d da p sulla bisettrice dell'angolo pPrec-p-pSucc, all'interno
        /// dell'angolo se interno è True, all'esterno altrimenti.
        /// </summary>
        public static G2dPunto PuntoBisettrice(G2dPunto pPrec, G2dPunto p, G2dPunto pSucc, double d, bool interno)
        {
            G2dVettore u1 = new G2dVettore(p, pPrec);
            G2dVettore u2 = new G2dVettore(p, pSucc);
            u1.Versore();
            u2.Versore();
            G2dVettore b = u1 + u2;
            // lati allineati: la bisettrice è la normale al primo lato
            if (b.Nullo(PREC))
                b = u1.Ruotato270a();
            b.Versore();
            if (!interno)
                b.Inverti();
            return p + d * b;
        }

        /// <summary>
        /// Proietta p sulla retta del segmento ab.
        /// </summary>
        /// <returns>True se la proiezione cade nel segmento.</returns>
        public static bool ProiettaPuntoSuSegmento(G2dPunto a, G2dPunto b, G2dPunto p, ref G2dPunto ppr)
        {
            G2dVettore v = new G2dVettore(a, b);
            double l2 = v.Modulo2;
            if (l2 <= 0.0)
            {
                ppr = a;
                return p.Equals(a);
            }
            double t = new G2dVettore(a, p).ProdScal(v) / l2;
            ppr = a + t * v;
            return t >= 0.0 && t <= 1.0;
        }

        #endregion

        #region " Angoli e orientamento "

        /// <summary>
        /// Angolo in senso antiorario dal vettore (u0, v0) al vettore (u1, v1), in [0, 2pi).
        /// </summary>
        public static double Angolo(double u0, double v0, double u1, double v1)
        {
            double a = Math.Atan2(u0 * v1 - v0 * u1, u0 * u1 + v0 * v1);
            if (a < 0.0)
                a += 2.0 * Math.PI;
            return a;
        }

        /// <summary>
        /// Angolo in senso antiorario, con vertice in pc, dalla direzione di p0 a quella di p1.
        /// </summary>
        public static double Angolo(G2dPunto p0, G2dPunto p1, G2dPunto pc)
        {
            return Angolo(p0.x - pc.x, p0.y - pc.y, p1.x - pc.x, p1.y - pc.y);
        }

        /// <summary>
        /// Doppio dell'area con segno del triangolo abc (positiva se antiorario).
        /// </summary>
        public static double AreaTriangolo2(G2dPunto a, G2dPunto b, G2dPunto c)
        {
            return (b.x - a.x) * (c.y - a.y) - (b.y - a.y) * (c.x - a.x);
        }

        /// <summary>
        /// Orientamento del triangolo abc: 1 antiorario, -1 orario, 0 degenere.
        /// </summary>
        public static int OrientamentoTri(G2dPunto a, G2dPunto b, G2dPunto c)
        {
            return Math.Sign(AreaTriangolo2(a, b, c));
        }

        /// <summary>
        /// Posizione di p rispetto alla retta orientata da a verso b: 1 a sinistra, -1 a destra,
        /// 0 sulla retta.
        /// </summary>
        public static int PosizionePuntoRetta(G2dPunto a, G2dPunto b, G2dPunto p)
        {
            return Math.Sign(AreaTriangolo2(a, b, p));
        }

        /// <summary>
        /// Orientamento del poligono: 1 antiorario, -1 orario, 0 degenere.
        /// </summary>
        public static int OrientamentoPoli(IList<G2dPunto> v, int n)
        {
            return Math.Sign(AreaPoli(v, n));
        }

        public static int OrientamentoPoli(G2dPolilinea pl, int n)
        {
            return OrientamentoPoli(pl.Vertici, n);
        }

        /// <summary>
        /// Inverte il verso di percorrenza degli n vertici lasciando fermo il primo, così che
        /// l'eventuale punto di chiusura resti valido.
        /// </summary>
        public static void InvertiPoli(IList<G2dPunto> v, int n)
        {
            for (int i = 1, j = n - 1; i < j; i++, j--)
            {
                G2dPunto t = v[i];
                v[i] = v[j];
                v[j] = t;
            }
        }

        /// <summary>
        /// Indice del punto più in basso (a parità il più a sinistra) tra gli n punti da i0.
        /// </summary>
        public static int IndicePuntoInfSin(IList<G2dPunto> v, int i0, int n)
        {
            int ir = i0;
            for (int i = i0 + 1; i < i0 + n; i++)
                if (v[i].y < v[ir].y || (v[i].y == v[ir].y && v[i].x < v[ir].x))
                    ir = i;
            return ir;
        }

        #endregion

        #region " Aree e momenti "

        public static double AreaCerchio(double d)
        {
            return Math.PI * d * d / 4.0;
        }

        public static double AreaCorona(double di, double de)
        {
            return Math.PI * (de * de - di * di) / 4.0;
        }

        /// <summary>
        /// Momento d'inerzia di una corona circolare rispetto a un diametro.
        /// </summary>
        public static double MomJCorona(double di, double de)
        {
            return Math.PI * (Math.Pow(de, 4) - Math.Pow(di, 4)) / 64.0;
        }

        /// <summary>
        /// Momento d'inerzia baricentrico di un rettangolo rispetto all'asse parallelo alla base.
        /// </summary>
        public static double MomJRettangolo(double b, double h)
        {
            return b * h * h * h / 12.0;
        }

        /// <summary>
        /// Trapezio di altezza h e lati paralleli a (in x = 0) e b (in x = h): ascissa del
        /// baricentro xc e area.
        /// </summary>
        public static void CentroideTrapezioX(double h, double a, double b, ref double xc, ref double area)
        {
            area = 0.5 * h * (a + b);
            if (a + b == 0.0)
                xc = 0.5 * h;
            else
                xc = h * (a + 2.0 * b) / (3.0 * (a + b));
        }

        /// <summary>
        /// Area con segno degli n vertici (positiva se antiorario).
        /// </summary>
        public static double AreaPoli(IList<G2dPunto> v, int n)
        {
            double a = 0.0;
            for (int i = 0; i < n; i++)
            {
                G2dPunto p = v[i];
                G2dPunto q = v[(i + 1) % n];
                a += p.x * q.y - q.x * p.y;
            }
            return 0.5 * a;
        }

        /// <summary>
        /// Baricentro c dell'area del poligono; restituisce l'area con segno.
        /// </summary>
        public static double CentroidePoli(IList<G2dPunto> v, int n, ref G2dPunto c)
        {
            if (n <= 0)
            {
                c = G2dPunto.Zero;
                return 0.0;
            }
            // coordinate relative al primo vertice per limitare gli errori numerici
            G2dPunto o = v[0];
            double a = 0.0, cx = 0.0, cy = 0.0;
            for (int i = 0; i < n; i++)
            {
                double x0 = v[i].x - o.x, y0 = v[i].y - o.y;
                double x1 = v[(i + 1) % n].x - o.x, y1 = v[(i + 1) % n].y - o.y;
                double cr = x0 * y1 - x1 * y0;
                a += cr;
                cx += (x0 + x1) * cr;
                cy += (y0 + y1) * cr;
            }
            a *= 0.5;
            if (a == 0.0)
            {
                // area nulla: media dei vertici
                double sx = 0.0, sy = 0.0;
                for (int i = 0; i < n; i++)
                {
                    sx += v[i].x;
                    sy += v[i].y;
                }
                c = new G2dPunto(sx / n, sy / n);
                return 0.0;
            }
            c = new G2dPunto(o.x + cx / (6.0 * a), o.y + cy / (6.0 * a));
            return a;
        }

        /// <summary>
        /// Momenti statici dell'area del poligono rispetto agli assi x e y per p0.
        /// </summary>
        public static void MomStaticiPoli(IList<G2dPunto> v, int n, G2dPunto p0, ref double Sx, ref double Sy)
        {
            G2dPunto c = G2dPunto.Zero;
            double a = Math.Abs(CentroidePoli(v, n, ref c));
            Sx = a * (c.y - p0.y);
            Sy = a * (c.x - p0.x);
        }

        /// <summary>
        /// Momenti d'inerzia centrali (rispetto agli assi baricentrici paralleli a x e y).
        /// </summary>
        public static void MomInerziaPoli(IList<G2dPunto> v, int n, ref double Jx, ref double Jy, ref double Jxy)
        {
            G2dPunto c = G2dPunto.Zero;
            double a = CentroidePoli(v, n, ref c);
            double ix = 0.0, iy = 0.0, ixy = 0.0;
            for (int i = 0; i < n; i++)
            {
                double x0 = v[i].x - c.x, y0 = v[i].y - c.y;
                double x1 = v[(i + 1) % n].x - c.x, y1 = v[(i + 1) % n].y - c.y;
                double cr = x0 * y1 - x1 * y0;
                ix += cr * (y0 * y0 + y0 * y1 + y1 * y1);
                iy += cr * (x0 * x0 + x0 * x1 + x1 * x1);
                ixy += cr * (x0 * y1 + 2.0 * x0 * y0 + 2.0 * x1 * y1 + x1 * y0);
            }
            // i momenti calcolati hanno il segno dell'orientamento
            double s = a < 0.0 ? -1.0 : 1.0;
            Jx = s * ix / 12.0;
            Jy = s * iy / 12.0;
            Jxy = s * ixy / 24.0;
        }

        #endregion

        #region " Poligoni "

        /// <summary>
        /// Posizione di p rispetto al poligono: numero di avvolgimento (1 interno a un poligono
        /// antiorario, -1 interno a un poligono orario, 0 esterno).
        /// </summary>
        public static int PuntoInPoli(IList<G2dPunto> v, int n, G2dPunto p)
        {
            int wn = 0;
            for (int i = 0; i < n; i++)
            {
                G2dPunto a = v[i];
                G2dPunto b = v[(i + 1) % n];
                if (a.y <= p.y)
                {
                    if (b.y > p.y && AreaTriangolo2(a, b, p) > 0.0)
                        wn++;
                }
                else if (b.y <= p.y && AreaTriangolo2(a, b, p) < 0.0)
                {
                    wn--;
                }
            }
            return wn;
        }

        /// <summary>
        /// True se i lati del poligono non si intersecano tra loro (lati adiacenti esclusi).
        /// </summary>
        public static bool SemplicePoli(IList<G2dPunto> v, int n)
        {
            G2dPunto p0 = G2dPunto.Zero, p1 = G2dPunto.Zero;
            for (int i = 0; i < n; i++)
                for (int j = i + 2; j < n; j++)
                {
                    if (i == 0 && j == n - 1)
                        continue;
                    if (IntersecaSegmenti(v[i], v[(i + 1) % n], v[j], v[(j + 1) % n], ref p0, ref p1) > 0)
                        return false;
                }
            return true;
        }

        /// <summary>
        /// Punti della linea trasportata a distanza l, a destra (dx) o a sinistra del verso di
        /// percorrenza: ogni punto è l'intersezione dei due lati adiacenti trasportati. Se il
        /// primo e l'ultimo punto coincidono la linea è chiusa.
        /// </summary>
        /// <returns>Numero dei punti scritti in t.</returns>
        public static int TrasportaPunti(IList<G2dPunto> v, IList<G2dPunto> t, int n, double l, bool dx)
        {
            if (n < 2)
                return 0;
            bool chiusa = n > 3 && v[0].Equals(v[n - 1]);
            int nt = 0;
            for (int i = 0; i < n; i++)
            {
                // lati entrante (pa -> v[i]) e uscente (v[i] -> pb)
                int ia = i - 1, ib = i + 1;
                if (chiusa)
                {
                    if (ia < 0) ia = n - 2;
                    if (ib > n - 1) ib = 1;
                }
                G2dVettore da = ia >= 0 ? new G2dVettore(v[ia], v[i]) : G2dVettore.Zero;
                G2dVettore db = ib < n ? new G2dVettore(v[i], v[ib]) : G2dVettore.Zero;
                G2dVettore na = dx ? da.Ruotato270a() : da.Ruotato90a();
                G2dVettore nb = dx ? db.Ruotato270a() : db.Ruotato90a();
                na.Versore();
                nb.Versore();
                G2dPunto pt;
                if (da.Nullo())
                {
                    pt = v[i] + l * nb;
                }
                else if (db.Nullo())
                {
                    pt = v[i] + l * na;
                }
                else
                {
                    pt = v[i] + l * na;
                    G2dPunto pi = pt;
                    if (IntersecaRette(v[i] + l * na, da, v[i] + l * nb, db, ref pi) == 1)
                        pt = pi;
                }
                t[i] = pt;
                nt++;
            }
            return nt;
        }

        /// <summary>
        /// Rettangolo di area minima che contiene gli n vertici: vertici pA, pB, pC, pD in senso
        /// antiorario. Un lato del rettangolo è allineato con la congiungente di due vertici.
        /// </summary>
        public static bool RettangoloCircoscrittoAreaMin(IList<G2dPunto> v, int n, bool orario,
            ref G2dPunto pA, ref G2dPunto pB, ref G2dPunto pC, ref G2dPunto pD)
        {
            double amin = double.MaxValue;
            for (int i = 0; i < n; i++)
                for (int j = i + 1; j < n; j++)
                {
                    G2dVettore u = new G2dVettore(v[i], v[j]);
                    if (u.Nullo(PREC))
                        continue;
                    u.Versore();
                    G2dVettore w = u.Ruotato90a();
                    double s0 = double.MaxValue, s1 = double.MinValue, t0 = double.MaxValue, t1 = double.MinValue;
                    for (int k = 0; k < n; k++)
                    {
                        double s = v[k].x * u.u + v[k].y * u.v;
                        double t = v[k].x * w.u + v[k].y * w.v;
                        s0 = Math.Min(s0, s);
                        s1 = Math.Max(s1, s);
                        t0 = Math.Min(t0, t);
                        t1 = Math.Max(t1, t);
                    }
                    double a = (s1 - s0) * (t1 - t0);
                    if (a < amin)
                    {
                        amin = a;
                        pA = new G2dPunto(s0 * u.u + t0 * w.u, s0 * u.v + t0 * w.v);
                        pB = new G2dPunto(s1 * u.u + t0 * w.u, s1 * u.v + t0 * w.v);
                        pC = new G2dPunto(s1 * u.u + t1 * w.u, s1 * u.v + t1 * w.v);
                        pD = new G2dPunto(s0 * u.u + t1 * w.u, s0 * u.v + t1 * w.v);
                    }
                }
            return amin < double.MaxValue;
        }

        #endregion

        #region " Intersezioni "

        /// <summary>
        /// Intersezione delle rette (p0, v0) e (p1, v1).
        /// </summary>
        /// <returns>0 rette parallele, 1 un punto pi, 2 rette coincidenti.</returns>
        public static int IntersecaRette(G2dPunto p0, G2dVettore v0, G2dPunto p1, G2dVettore v1, ref G2dPunto pi, double prec = PREC)
        {
            double den = v0.ProdVett(v1);
            if (Math.Abs(den) <= prec * v0.Modulo * v1.Modulo || v0.Nullo() || v1.Nullo())
            {
                if (DistanzaPuntoRetta(p1, p0, v0) <= prec)
                    return 2;
                return 0;
            }
            double t = new G2dVettore(p0, p1).ProdVett(v1) / den;
            pi = p0 + t * v0;
            return 1;
        }

        /// <summary>
        /// Intersezione del raggio (semiretta da pr con direzione vr) con la retta (pl, vl).
        /// </summary>
        /// <returns>0 nessuna intersezione, 1 un punto pi, 2 raggio sulla retta.</returns>
        public static int IntersecaRaggioRetta(G2dPunto pr, G2dVettore vr, G2dPunto pl, G2dVettore vl, ref G2dPunto pi, double prec = PREC)
        {
            G2dPunto q = pi;
            int n = IntersecaRette(pr, vr, pl, vl, ref q, prec);
            if (n != 1)
                return n;
            if (new G2dVettore(pr, q).ProdScal(vr) < -prec * vr.Modulo)
                return 0;
            pi = q;
            return 1;
        }

        /// <summary>
        /// Intersezione del segmento ab con la retta (pr, vr).
        /// </summary>
        /// <returns>
        /// 0 nessuna intersezione (o segmento parallelo alla retta), 1 intersezione pi interna
        /// al segmento, 2 intersezione nell'estremo a, 3 intersezione nell'estremo b.
        /// </returns>
        public static int IntersecaSegmentoRetta(G2dPunto a, G2dPunto b, G2dPunto pr, G2dVettore vr, ref G2dPunto pi, double prec = PREC)
        {
            G2dVettore va = new G2dVettore(a, b);
            double l = va.Modulo;
            double den = va.ProdVett(vr);
            if (l <= 0.0 || Math.Abs(den) <= prec * l * vr.Modulo)
                return 0;
            double t = new G2dVettore(a, pr).ProdVett(vr) / den;
            double tt = prec / l;
            if (t < -tt || t > 1.0 + tt)
                return 0;
            if (Math.Abs(t) <= tt)
            {
                pi = a;
                return 2;
            }
            if (Math.Abs(t - 1.0) <= tt)
            {
                pi = b;
                return 3;
            }
            pi = a + t * va;
            return 1;
        }

        /// <summary>
        /// Intersezione del segmento ab con il raggio (semiretta da pr con direzione vr).
        /// </summary>
        /// <returns>Numero dei punti: 1 in p0, 2 (segmento sovrapposto al raggio) da p0 a p1.</returns>
        public static int IntersecaSegmentoRaggio(G2dPunto a, G2dPunto b, G2dPunto pr, G2dVettore vr, ref G2dPunto p0, ref G2dPunto p1, double prec = PREC)
        {
            return IntersecaSegmentoLinea(a, b, pr, vr, 0.0, double.PositiveInfinity, ref p0, ref p1, prec);
        }

        /// <summary>
        /// Intersezione dei segmenti a0a1 e b0b1.
        /// </summary>
        /// <returns>Numero dei punti: 1 in p0, 2 (segmenti sovrapposti) da p0 a p1.</returns>
        public static int IntersecaSegmenti(G2dPunto a0, G2dPunto a1, G2dPunto b0, G2dPunto b1, ref G2dPunto p0, ref G2dPunto p1, double prec = PREC)
        {
            return IntersecaSegmentoLinea(a0, a1, b0, new G2dVettore(b0, b1), 0.0, 1.0, ref p0, ref p1, prec);
        }

        /// <summary>
        /// Intersezione del segmento ab con il tratto della linea pr + s vr, smin &lt;= s &lt;= smax.
        /// </summary>
        private static int IntersecaSegmentoLinea(G2dPunto a, G2dPunto b, G2dPunto pr, G2dVettore vr, double smin, double smax, ref G2dPunto p0, ref G2dPunto p1, double prec)
        {
            G2dVettore va = new G2dVettore(a, b);
            double la = va.Modulo, lr = vr.Modulo;
            if (la <= 0.0 || lr <= 0.0)
                return 0;
            double den = va.ProdVett(vr);
            double tr = prec / lr;
            if (Math.Abs(den) <= prec * la * lr)
            {
                // paralleli: sovrapposizione solo se allineati
                if (DistanzaPuntoRetta(a, pr, vr) > prec)
                    return 0;
                double sa = new G2dVettore(pr, a).ProdScal(vr) / (lr * lr);
                double sb = new G2dVettore(pr, b).ProdScal(vr) / (lr * lr);
                double s0 = Math.Max(Math.Min(sa, sb), smin);
                double s1 = Math.Min(Math.Max(sa, sb), smax);
                if (s0 > s1 + tr)
                    return 0;
                // estremi della sovrapposizione nel verso da a verso b
                G2dPunto q0 = pr + s0 * vr, q1 = pr + s1 * vr;
                if (sa > sb)
                {
                    G2dPunto q = q0;
                    q0 = q1;
                    q1 = q;
                }
                p0 = q0;
                if (s1 - s0 <= tr)
                    return 1;
                p1 = q1;
                return 2;
            }
            double t = new G2dVettore(a, pr).ProdVett(vr) / den;
            double s = new G2dVettore(a, pr).ProdVett(va) / den;
            double ta = prec / la;
            if (t < -ta || t > 1.0 + ta || s < smin - tr || s > smax + tr)
                return 0;
            p0 = a + Math.Min(Math.Max(t, 0.0), 1.0) * va;
            return 1;
        }

        /// <summary>
        /// Intersezioni del segmento ab con la circonferenza di centro c e raggio r: parametri
        /// t (0 in a, 1 in b) dei punti interni al segmento.
        /// </summary>
        private static List<double> IntersecaSegmentoCerchio(G2dPunto a, G2dPunto b, G2dPunto c, double r, double prec)
        {
            List<double> lt = new List<double>(2);
            G2dVettore d = new G2dVettore(a, b);
            G2dVettore f = new G2dVettore(c, a);
            double qa = d.Modulo2;
            if (qa <= 0.0)
                return lt;
            double qb = 2.0 * f.ProdScal(d);
            double qc = f.Modulo2 - r * r;
            double disc = qb * qb - 4.0 * qa * qc;
            if (disc < 0.0)
                return lt;
            double sq = Math.Sqrt(disc);
            double tt = prec / Math.Sqrt(qa);
            foreach (double t in new double[] { (-qb - sq) / (2.0 * qa), (-qb + sq) / (2.0 * qa) })
                if (t >= -tt && t <= 1.0 + tt && (lt.Count == 0 || Math.Abs(t - lt[0]) > tt))
                    lt.Add(Math.Min(Math.Max(t, 0.0), 1.0));
            return lt;
        }

        /// <summary>
        /// Aggiunge p a ip se non c'è già tra i punti aggiunti da i0 in poi.
        /// </summary>
        private static int AggiungiIntersezione(G2dInsPunti ip, int i0, G2dPunto p, double prec)
        {
            for (int k = i0; k < ip.Numero; k++)
                if (DistanzaPuntoPunto2(ip[k], p) <= prec * prec)
                    return 0;
            ip.Aggiungi(p);
            return 1;
        }

        public static bool IntersecaPoligonoSegmento(IList<G2dPunto> v, int n, G2dPunto p0, G2dPunto p1)
        {
            return IntersecaPoligonoSegmento(v, n, p0, p1, new G2dInsPunti()) > 0;
        }

        /// <summary>
        /// Intersezioni dei lati del poligono con il segmento p0p1, aggiunte a ip.
        /// </summary>
        /// <returns>Numero dei punti aggiunti.</returns>
        public static int IntersecaPoligonoSegmento(IList<G2dPunto> v, int n, G2dPunto p0, G2dPunto p1, G2dInsPunti ip)
        {
            int i0 = ip.Numero, ni = 0;
            G2dPunto q0 = G2dPunto.Zero, q1 = G2dPunto.Zero;
            for (int i = 0; i < n; i++)
            {
                int k = IntersecaSegmenti(v[i], v[(i + 1) % n], p0, p1, ref q0, ref q1);
                if (k >= 1)
                    ni += AggiungiIntersezione(ip, i0, q0, PREC);
                if (k == 2)
                    ni += AggiungiIntersezione(ip, i0, q1, PREC);
            }
            return ni;
        }

        public static bool IntersecaPoligonoRetta(IList<G2dPunto> v, int n, G2dPunto pr, G2dVettore vr, bool rag)
        {
            return IntersecaPoligonoRetta(v, n, pr, vr, new G2dInsPunti(), rag) > 0;
        }

        /// <summary>
        /// Intersezioni dei lati del poligono con la retta (pr, vr), o con il raggio da pr se
        /// rag è True, aggiunte a ip.
        /// </summary>
        /// <returns>Numero dei punti aggiunti.</returns>
        public static int IntersecaPoligonoRetta(IList<G2dPunto> v, int n, G2dPunto pr, G2dVettore vr, G2dInsPunti ip, bool rag)
        {
            int i0 = ip.Numero, ni = 0;
            G2dPunto q0 = G2dPunto.Zero, q1 = G2dPunto.Zero;
            double smin = rag ? 0.0 : double.NegativeInfinity;
            for (int i = 0; i < n; i++)
            {
                int k = IntersecaSegmentoLinea(v[i], v[(i + 1) % n], pr, vr, smin, double.PositiveInfinity, ref q0, ref q1, PREC);
                if (k >= 1)
                    ni += AggiungiIntersezione(ip, i0, q0, PREC);
                if (k == 2)
                    ni += AggiungiIntersezione(ip, i0, q1, PREC);
            }
            return ni;
        }

        public static bool IntersecaPoligonoArco(IList<G2dPunto> v, int n, G2dPunto c, G2dPunto p0, G2dPunto p1)
        {
            return IntersecaPoligonoArco(v, n, c, p0, p1, new G2dInsPunti()) > 0;
        }

        /// <summary>
        /// Intersezioni dei lati del poligono con l'arco di centro c percorso in senso antiorario
        /// da p0 a p1 (raggio di p0), aggiunte a ip.
        /// </summary>
        /// <returns>Numero dei punti aggiunti.</returns>
        public static int IntersecaPoligonoArco(IList<G2dPunto> v, int n, G2dPunto c, G2dPunto p0, G2dPunto p1, G2dInsPunti ip)
        {
            int i0 = ip.Numero, ni = 0;
            double r = DistanzaPuntoPunto(c, p0);
            double amp = Angolo(p0, p1, c);
            if (amp <= 0.0)
                amp = 2.0 * Math.PI;
            double ta = r > 0.0 ? PREC / r : 0.0;
            for (int i = 0; i < n; i++)
            {
                G2dPunto a = v[i], b = v[(i + 1) % n];
                foreach (double t in IntersecaSegmentoCerchio(a, b, c, r, PREC))
                {
                    G2dPunto q = PuntoMedio(a, b, t);
                    double aq = Angolo(p0, q, c);
                    if (aq <= amp + ta || aq >= 2.0 * Math.PI - ta)
                        ni += AggiungiIntersezione(ip, i0, q, PREC);
                }
            }
            return ni;
        }

        #endregion

        #region " Diagrammi "

        /// <summary>
        /// Sposta la linea di base di un diagramma: restituisce il valore (in lunghezza) che va a
        /// cadere sulla retta p0-p1 secondo l'allineamento (Sopra il massimo, Sotto il minimo,
        /// Centro il medio, altrimenti lo zero).
        /// </summary>
        private static double RiferimentoDiagramma(double dmin, double dmax, AllinVert allv)
        {
            switch (allv)
            {
                case AllinVert.Sopra:
                    return dmax;
                case AllinVert.Sotto:
                    return dmin;
                case AllinVert.Centro:
                    return 0.5 * (dmin + dmax);
                default:
                    return 0.0;
            }
        }

        /// <summary>
        /// Punti di un diagramma lineare da v0 (in p0) a v1 (in p1), disegnato a sinistra di p0-p1:
        /// il valore di modulo massimo è alto h. Restituisce lo spostamento vv della base e i
        /// punti del diagramma sopra p0 (p0v1) e sopra p1 (p1p1v).
        /// </summary>
        public static bool PuntiSuDiagramma(G2dPunto p0, G2dPunto p1, double v0, double v1, double h, AllinVert allv,
            ref G2dVettore vv, ref G2dPunto p0v1, ref G2dPunto p1p1v)
        {
            G2dVettore vn = new G2dVettore(p0, p1).Ruotato90a();
            double vmax = Math.Max(Math.Abs(v0), Math.Abs(v1));
            if (vn.Nullo() || vmax <= 0.0)
                return false;
            vn.Versore();
            double s = h / vmax;
            double rif = RiferimentoDiagramma(Math.Min(0.0, Math.Min(v0, v1) * s), Math.Max(0.0, Math.Max(v0, v1) * s), allv);
            vv = -rif * vn;
            p0v1 = p0 + (v0 * s - rif) * vn;
            p1p1v = p1 + (v1 * s - rif) * vn;
            return true;
        }

        /// <summary>
        /// Punti p di un diagramma di valori v alle distanze x da p0 lungo p0-p1: il valore di
        /// modulo massimo è alto h, a sinistra di p0-p1 (a destra se inv è True).
        /// </summary>
        public static bool PuntiSuDiagramma(G2dPunto p0, G2dPunto p1, IList<double> x, IList<double> v, double h, bool inv,
            AllinVert allv, ref G2dVettore vv, G2dPunto[] p)
        {
            double vmax = 0.0;
            int n = Math.Min(x.Count, v.Count);
            for (int i = 0; i < n; i++)
                vmax = Math.Max(vmax, Math.Abs(v[i]));
            double s = vmax > 0.0 ? h / vmax : 0.0;
            return PuntiDiagramma(p0, p1, x, v, inv ? -s : s, inv ? -s : s, allv, ref vv, p);
        }

        /// <summary>
        /// Punti p di un diagramma di valori v alle distanze x da p0 lungo p0-p1: il massimo
        /// positivo è alto cvp, il massimo negativo cvn.
        /// </summary>
        public static bool PuntiSuDiagramma(G2dPunto p0, G2dPunto p1, IList<double> x, IList<double> v, double cvp, double cvn,
            AllinVert allv, ref G2dVettore vv, G2dPunto[] p)
        {
            double vp = 0.0, vn = 0.0;
            int n = Math.Min(x.Count, v.Count);
            for (int i = 0; i < n; i++)
            {
                vp = Math.Max(vp, v[i]);
                vn = Math.Max(vn, -v[i]);
            }
            return PuntiDiagramma(p0, p1, x, v, vp > 0.0 ? cvp / vp : 0.0, vn > 0.0 ? cvn / vn : 0.0, allv, ref vv, p);
        }

        // sp, sn: scale dei valori positivi e negativi
        private static bool PuntiDiagramma(G2dPunto p0, G2dPunto p1, IList<double> x, IList<double> v, double sp, double sn,
            AllinVert allv, ref G2dVettore vv, G2dPunto[] p)
        {
            G2dVettore vd = new G2dVettore(p0, p1);
            if (vd.Nullo())
                return false;
            vd.Versore();
            G2dVettore vo = vd.Ruotato90a();
            int n = Math.Min(Math.Min(x.Count, v.Count), p.Length);
            double dmin = 0.0, dmax = 0.0;
            double[] d = new double[n];
            for (int i = 0; i < n; i++)
            {
                d[i] = v[i] >= 0.0 ? v[i] * sp : v[i] * sn;
                dmin = Math.Min(dmin, d[i]);
                dmax = Math.Max(dmax, d[i]);
            }
            double rif = RiferimentoDiagramma(dmin, dmax, allv);
            vv = -rif * vo;
            for (int i = 0; i < n; i++)
                p[i] = p0 + x[i] * vd + (d[i] - rif) * vo;
            return true;
        }

        #endregion
    }
}
