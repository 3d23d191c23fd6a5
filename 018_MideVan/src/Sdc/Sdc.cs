using System;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Scienza delle costruzioni: soluzioni delle aste (sforzo normale, trave inflessa, torsione),
    /// della trave su suolo elastico alla Winkler e reazioni delle sezioni rettangolari armate.
    /// </summary>
    /// <remarks>
    /// Convenzioni delle aste, nel riferimento locale: x lungo l'asse dall'inizio alla fine,
    /// spostamento trasversale v positivo secondo y, rotazione positiva antioraria (= dv/dx),
    /// carichi distribuiti positivi secondo gli assi locali e variabili linearmente da q0
    /// all'inizio a q1 alla fine. Sforzo normale positivo di trazione, momento flettente M = E·J·v''
    /// e taglio T = dM/dx.
    /// </remarks>
    [StandardModule]
    public static partial class Sdc
    {
        /// <summary>
        /// Caratteristiche di sollecitazione delle strutture piane.
        /// </summary>
        public enum CarSol2d
        {
            NorX = 0,
            TagY = 1,
            MomZ = 2
        }

        /// <summary>
        /// Caratteristiche di sollecitazione delle strutture spaziali.
        /// </summary>
        public enum CarSol3d
        {
            NorX = 0,
            NorY = 1,
            NorZ = 2,
            MomX = 3,
            MomY = 4,
            MomZ = 5
        }

        // ********************************************************************
        // Asta a sforzo normale
        // ********************************************************************

        /// <summary>
        /// Spostamento assiale all'ascissa x di un'asta di lunghezza l, area a e modulo e, con
        /// spostamenti u0 e u1 degli estremi e carico assiale da p0 a p1.
        /// </summary>
        public static double DeformazioneAssialeTrave(double l, double a, double e, double u0, double u1, double p0, double p1, double x)
        {
            return DeformazioneAssialeTrave(l, a, e, u0, u1, p0, p1, 0.0, 0.0, x);
        }

        /// <summary>
        /// Come sopra, con una deformazione impressa (termica, plastica) variabile da e0 all'inizio
        /// a e1 alla fine.
        /// </summary>
        public static double DeformazioneAssialeTrave(double l, double a, double e, double u0, double u1, double p0, double p1, double e0, double e1, double x)
        {
            double ea = e * a;
            double c = (e1 - e0) / l;
            double b = CostanteAssiale(l, ea, u0, u1, p0, p1, c);
            return u0 + b * x + 0.5 * c * x * x - (0.5 * p0 * x * x + (p1 - p0) * x * x * x / (6.0 * l)) / ea;
        }

        /// <summary>
        /// Sforzo normale (positivo di trazione) all'ascissa x, con i dati di
        /// DeformazioneAssialeTrave.
        /// </summary>
        public static double SforzoNormaleTrave(double l, double a, double e, double u0, double u1, double p0, double p1, double x)
        {
            return SforzoNormaleTrave(l, a, e, u0, u1, p0, p1, 0.0, 0.0, x);
        }

        /// <summary>
        /// Sforzo normale all'ascissa x con la deformazione impressa da e0 a e1: E·A per la
        /// deformazione elastica, cioè quella totale meno quella impressa.
        /// </summary>
        public static double SforzoNormaleTrave(double l, double a, double e, double u0, double u1, double p0, double p1, double e0, double e1, double x)
        {
            double ea = e * a;
            double c = (e1 - e0) / l;
            double b = CostanteAssiale(l, ea, u0, u1, p0, p1, c);
            double du = b + c * x - (p0 * x + (p1 - p0) * x * x / (2.0 * l)) / ea;
            return ea * (du - (e0 + c * x));
        }

        // Deformazione u'(0) della soluzione di E·A·u'' = E·A·c - p(x) con u(0) = u0 e u(l) = u1
        private static double CostanteAssiale(double l, double ea, double u0, double u1, double p0, double p1, double c)
        {
            return (u1 - u0 - 0.5 * c * l * l + (0.5 * p0 * l * l + (p1 - p0) * l * l / 6.0) / ea) / l;
        }

        /// <summary>
        /// Momento torcente all'ascissa x di un'asta di rigidezza torsionale g·j, con rotazioni
        /// torsionali r0 e r1 degli estremi e coppia distribuita da m0 a m1.
        /// </summary>
        public static double MomentoTorcenteTrave(double l, double j, double g, double r0, double r1, double m0, double m1, double x)
        {
            // Stessa equazione dello sforzo normale, con G·J al posto di E·A
            return SforzoNormaleTrave(l, j, g, r0, r1, m0, m1, x);
        }

        // ********************************************************************
        // Trave inflessa
        // ********************************************************************

        /// <summary>
        /// Spostamento trasversale all'ascissa x di una trave di lunghezza l, inerzia j e modulo
        /// e, con rotazioni e spostamenti degli estremi (rz0, sy0) e (rz1, sy1) e carico
        /// trasversale da q0 a q1.
        /// </summary>
        public static double LineaElasticaTrave(double l, double j, double e, double rz0, double sy0, double rz1, double sy1, double q0, double q1, double x)
        {
            double ej = e * j;
            double xi = x / l;
            double xi2 = xi * xi;
            double xi3 = xi2 * xi;
            // Funzioni di forma della trave senza carico più la soluzione della trave incastrata
            // agli estremi sotto il carico trapezio
            double v = sy0 * (1.0 - 3.0 * xi2 + 2.0 * xi3) + rz0 * l * (xi - 2.0 * xi2 + xi3)
                + sy1 * (3.0 * xi2 - 2.0 * xi3) + rz1 * l * (xi3 - xi2);
            double ta, tb;
            CostantiIncastro(l, q0, q1, out ta, out tb);
            double x2 = x * x;
            v += (q0 * x2 * x2 / 24.0 + (q1 - q0) * x2 * x2 * x / (120.0 * l) + ta * x2 * x / 6.0 + tb * x2 / 2.0) / ej;
            return v;
        }

        /// <summary>
        /// Momento flettente (E·J·v'') all'ascissa x, con i dati di LineaElasticaTrave.
        /// </summary>
        public static double MomentoFlettenteTrave(double l, double j, double e, double rz0, double sy0, double rz1, double sy1, double q0, double q1, double x)
        {
            double ej = e * j;
            double xi = x / l;
            double v2 = sy0 * (12.0 * xi - 6.0) / (l * l) + rz0 * (6.0 * xi - 4.0) / l
                + sy1 * (6.0 - 12.0 * xi) / (l * l) + rz1 * (6.0 * xi - 2.0) / l;
            double ta, tb;
            CostantiIncastro(l, q0, q1, out ta, out tb);
            return ej * v2 + (0.5 * q0 * x * x + (q1 - q0) * x * x * x / (6.0 * l) + ta * x + tb);
        }

        /// <summary>
        /// Taglio (dM/dx) all'ascissa x, con i dati di LineaElasticaTrave.
        /// </summary>
        public static double SforzoDiTaglioTrave(double l, double j, double e, double rz0, double sy0, double rz1, double sy1, double q0, double q1, double x)
        {
            double ej = e * j;
            double v3 = (12.0 * (sy0 - sy1) / l + 6.0 * (rz0 + rz1)) / (l * l);
            double ta, tb;
            CostantiIncastro(l, q0, q1, out ta, out tb);
            return ej * v3 + (q0 * x + (q1 - q0) * x * x / (2.0 * l) + ta);
        }

        // Taglio ta e momento tb all'inizio della trave incastrata agli estremi sotto il carico
        // trapezio: per carico uniforme q valgono -q·l/2 e q·l²/12
        private static void CostantiIncastro(double l, double q0, double q1, out double ta, out double tb)
        {
            double dq = q1 - q0;
            ta = -l * (10.0 * q0 + 3.0 * dq) / 20.0;
            tb = -(q0 * l * l / 6.0 + dq * l * l / 24.0 + 0.5 * ta * l);
        }

        // ********************************************************************
        // Asta e trave su suolo elastico (Winkler)
        // ********************************************************************

        /// <summary>
        /// Spostamento assiale all'ascissa x di un'asta su suolo elastico di modulo k (reazione
        /// per unità di lunghezza e di spostamento), con spostamenti u0 e u1 degli estremi e
        /// carico assiale da p0 a p1.
        /// </summary>
        public static double WinklerDeformazioneAssialeTrave(double l, double a, double e, double k, double u0, double u1, double p0, double p1, double x)
        {
            double s0, s1, d0, d1;
            WinklerAssiale(l, e * a, k, x, out s0, out s1, out d0, out d1);
            // Soluzione particolare p(x)/k più l'omogenea che rispetta gli spostamenti agli estremi
            return (p0 + (p1 - p0) * x / l) / k + (u0 - p0 / k) * s0 + (u1 - p1 / k) * s1;
        }

        /// <summary>
        /// Sforzo normale all'ascissa x dell'asta su suolo elastico, con i dati di
        /// WinklerDeformazioneAssialeTrave.
        /// </summary>
        public static double WinklerSforzoNormaleTrave(double l, double a, double e, double k, double u0, double u1, double p0, double p1, double x)
        {
            double ea = e * a;
            double s0, s1, d0, d1;
            WinklerAssiale(l, ea, k, x, out s0, out s1, out d0, out d1);
            return ea * ((p1 - p0) / (l * k) + (u0 - p0 / k) * d0 + (u1 - p1 / k) * d1);
        }

        // Soluzioni omogenee dell'asta su suolo elastico, s0 = sinh(α(l-x))/sinh(αl) e
        // s1 = sinh(αx)/sinh(αl) con α² = k/(E·A), e loro derivate, scritte con esponenziali
        // decrescenti per non traboccare con αl grande
        internal static void WinklerAssiale(double l, double ea, double k, double x, out double s0, out double s1, out double d0, out double d1)
        {
            double al = Math.Sqrt(k / ea);
            double den = -Expm1(-2.0 * al * l);
            double e0 = Math.Exp(-al * x);
            double e1 = Math.Exp(al * (x - l));
            double q0 = Math.Exp(-2.0 * al * (l - x));
            double q1 = Math.Exp(-2.0 * al * x);
            s0 = e0 * -Expm1(-2.0 * al * (l - x)) / den;
            s1 = e1 * -Expm1(-2.0 * al * x) / den;
            d0 = -al * e0 * (1.0 + q0) / den;
            d1 = al * e1 * (1.0 + q1) / den;
        }

        // exp(x) - 1 senza perdita di cifre per x piccolo
        private static double Expm1(double x)
        {
            if (Math.Abs(x) < 1e-5)
                return x + 0.5 * x * x + x * x * x / 6.0;
            return Math.Exp(x) - 1.0;
        }

        // Coefficiente β = (k / (4·E·J))^(1/4) della trave su suolo elastico
        internal static double WinklerBeta(double e, double j, double k)
        {
            return Math.Pow(k / (4.0 * e * j), 0.25);
        }

        /// <summary>
        /// Spostamento trasversale alla distanza (con segno) x dal punto di applicazione di una
        /// forza p, secondo y, su una trave infinita su suolo elastico di modulo k.
        /// </summary>
        public static double WinklerInfCarConSpoY(double e, double j, double k, double p, double x)
        {
            double b = WinklerBeta(e, j, k);
            double u = b * Math.Abs(x);
            return p * b / (2.0 * k) * Math.Exp(-u) * (Math.Cos(u) + Math.Sin(u));
        }

        /// <summary>
        /// Spostamento trasversale alla distanza x dal punto di applicazione di una coppia c
        /// (antioraria) su una trave infinita su suolo elastico.
        /// </summary>
        public static double WinklerInfCopConSpoY(double e, double j, double k, double c, double x)
        {
            double b = WinklerBeta(e, j, k);
            double u = b * Math.Abs(x);
            return Segno(x) * c * b * b / k * Math.Exp(-u) * Math.Sin(u);
        }

        /// <summary>
        /// Momento flettente alla distanza x dal punto di applicazione di una forza p su una
        /// trave infinita su suolo elastico.
        /// </summary>
        public static double WinklerInfCarConMom(double e, double j, double k, double p, double x)
        {
            double b = WinklerBeta(e, j, k);
            double u = b * Math.Abs(x);
            return -p / (4.0 * b) * Math.Exp(-u) * (Math.Cos(u) - Math.Sin(u));
        }

        /// <summary>
        /// Momento flettente alla distanza x dal punto di applicazione di una coppia c su una
        /// trave infinita su suolo elastico.
        /// </summary>
        public static double WinklerInfCopConMom(double e, double j, double k, double c, double x)
        {
            double b = WinklerBeta(e, j, k);
            double u = b * Math.Abs(x);
            return -Segno(x) * 0.5 * c * Math.Exp(-u) * Math.Cos(u);
        }

        /// <summary>
        /// Taglio alla distanza x dal punto di applicazione di una forza p su una trave infinita
        /// su suolo elastico.
        /// </summary>
        public static double WinklerInfCarConTag(double e, double j, double k, double p, double x)
        {
            double b = WinklerBeta(e, j, k);
            double u = b * Math.Abs(x);
            return Segno(x) * 0.5 * p * Math.Exp(-u) * Math.Cos(u);
        }

        /// <summary>
        /// Taglio alla distanza x dal punto di applicazione di una coppia c su una trave infinita
        /// su suolo elastico.
        /// </summary>
        public static double WinklerInfCopConTag(double e, double j, double k, double c, double x)
        {
            double b = WinklerBeta(e, j, k);
            double u = b * Math.Abs(x);
            return 0.5 * c * b * Math.Exp(-u) * (Math.Cos(u) + Math.Sin(u));
        }

        // Rotazione alla distanza x dal punto di applicazione di una forza p
        internal static double WinklerInfCarConRotZ(double e, double j, double k, double p, double x)
        {
            double b = WinklerBeta(e, j, k);
            double u = b * Math.Abs(x);
            return -Segno(x) * p * b * b / k * Math.Exp(-u) * Math.Sin(u);
        }

        // Rotazione alla distanza x dal punto di applicazione di una coppia c
        internal static double WinklerInfCopConRotZ(double e, double j, double k, double c, double x)
        {
            double b = WinklerBeta(e, j, k);
            double u = b * Math.Abs(x);
            return c * b * b * b / k * Math.Exp(-u) * (Math.Cos(u) - Math.Sin(u));
        }

        // Lo zero conta come positivo: i chiamanti scelgono il lato spostando x di poco
        private static double Segno(double x)
        {
            return x < 0.0 ? -1.0 : 1.0;
        }

        // ********************************************************************
        // Sezioni rettangolari non reagenti a trazione
        // ********************************************************************

        /// <summary>
        /// Tensioni di una sezione rettangolare non reagente a trazione (per esempio il terreno
        /// sotto un plinto) di larghezza b e lunghezza h, centrata nell'origine, sotto lo sforzo
        /// normale nor (compressioni negative) e il momento mom (somma delle tensioni per la loro
        /// ascissa x). La tensione varia linearmente da s0 all'ascissa x0 a s1 all'ascissa x1,
        /// tratto compresso della sezione; fuori è nulla. Falso, con tutto nullo, se la sezione
        /// non è compressa o la risultante cade fuori dalla sezione.
        /// </summary>
        public static bool CalcolaSigmaSezRettaParz(double b, double h, double nor, double mom,
            ref double x0, ref double s0, ref double x1, ref double s1)
        {
            x0 = 0.0; s0 = 0.0; x1 = 0.0; s1 = 0.0;
            if (nor >= 0.0 || b <= 0.0 || h <= 0.0)
                return false;
            // ascissa della risultante
            double e = mom / nor;
            if (Math.Abs(e) >= 0.5 * h)
                return false;
            if (Math.Abs(e) <= h / 6.0)
            {
                // sezione interamente compressa
                double a = b * h;
                double j = b * h * h * h / 12.0;
                x0 = -0.5 * h;
                x1 = 0.5 * h;
                s0 = nor / a + mom * x0 / j;
                s1 = nor / a + mom * x1 / j;
                return true;
            }
            // sezione parzializzata: diagramma triangolare lungo tre volte la distanza della
            // risultante dal bordo più vicino
            double l = 3.0 * (0.5 * h - Math.Abs(e));
            double smax = 2.0 * nor / (b * l);
            if (e > 0.0)
            {
                x0 = 0.5 * h - l;
                x1 = 0.5 * h;
                s0 = 0.0;
                s1 = smax;
            }
            else
            {
                x0 = -0.5 * h;
                x1 = -0.5 * h + l;
                s0 = smax;
                s1 = 0.0;
            }
            return true;
        }

        // ********************************************************************
        // Sezioni rettangolari armate
        // ********************************************************************

        /// <summary>
        /// Sforzo normale e momento di una sezione rettangolare armata (base basx, altezza alty,
        /// centrata nell'origine) con deformazione piana defox + defoy·y, nel metodo delle
        /// tensioni ammissibili: calcestruzzo elastico di modulo ecls reagente solo a
        /// compressione, barre elastiche di modulo eacc. Compressioni negative; il momento è la
        /// somma delle tensioni per la loro ordinata y.
        /// </summary>
        public static void CalcolaReazioneSezRettaTA(double basx, double alty, double ecls, SdcInsAreeFerri afer, double eacc,
            double defox, double defoy, ref double norRea, ref double momRea)
        {
            double ya, yb;
            norRea = 0.0;
            momRea = 0.0;
            // Tratto compresso, in cui la deformazione è negativa
            if (TrattoCompresso(alty, defox, defoy, out ya, out yb))
            {
                norRea += basx * ecls * (defox * (yb - ya) + defoy * (yb * yb - ya * ya) / 2.0);
                momRea += basx * ecls * (defox * (yb * yb - ya * ya) / 2.0 + defoy * (yb * yb * yb - ya * ya * ya) / 3.0);
            }
            for (int i = 0; i < afer.Numero; i++)
            {
                double y = afer[i].Y;
                double s = eacc * (defox + defoy * y);
                norRea += afer[i].Area * s;
                momRea += afer[i].Area * s * y;
            }
        }

        /// <summary>
        /// Sforzo normale e momento di una sezione rettangolare armata agli stati limite:
        /// calcestruzzo con il diagramma parabola-rettangolo (CsdParaRettSigma), barre con il
        /// diagramma bilineare incrudente (CsdBilatInclSigma); per il resto come
        /// CalcolaReazioneSezRettaTA.
        /// </summary>
        public static void CalcolaReazioneSezRettaSL(double basx, double alty, double epsc2, double epscu, double fcd, double coeff,
            SdcInsAreeFerri afer, double fyd, double epsud, double ftd, double epsyd, double defox, double defoy,
            ref double norRea, ref double momRea)
        {
            norRea = 0.0;
            momRea = 0.0;
            double ya, yb;
            if (TrattoCompresso(alty, defox, defoy, out ya, out yb))
            {
                // Il tratto compresso è diviso dove il diagramma cambia espressione (parabola,
                // rettangolo) e ogni parte è integrata con Gauss a 3 punti, esatto per il
                // polinomio di secondo grado della parabola
                double[] yy = new double[] { ya, yb, double.NaN, double.NaN };
                int ny = 2;
                if (defoy != 0.0)
                {
                    foreach (double eps in new double[] { -epsc2, -epscu })
                    {
                        double y = (eps - defox) / defoy;
                        if (y > ya && y < yb)
                            yy[ny++] = y;
                    }
                }
                Array.Sort(yy, 0, ny);
                for (int t = 0; t < ny - 1; t++)
                {
                    double y0 = yy[t], y1 = yy[t + 1];
                    double ym = 0.5 * (y0 + y1), dy = 0.5 * (y1 - y0);
                    for (int g = 0; g < 3; g++)
                    {
                        double y = ym + dy * GAUSS_X[g];
                        double s = -CsdParaRettSigma(defox + defoy * y, epsc2, epscu, fcd, coeff, true);
                        norRea += basx * dy * GAUSS_W[g] * s;
                        momRea += basx * dy * GAUSS_W[g] * s * y;
                    }
                }
            }
            for (int i = 0; i < afer.Numero; i++)
            {
                double y = afer[i].Y;
                double s = CsdBilatInclSigma(defox + defoy * y, fyd, epsud, ftd, epsyd, true);
                norRea += afer[i].Area * s;
                momRea += afer[i].Area * s * y;
            }
        }

        private static readonly double[] GAUSS_X = new double[] { -0.77459666924148337704, 0.0, 0.77459666924148337704 };
        private static readonly double[] GAUSS_W = new double[] { 5.0 / 9.0, 8.0 / 9.0, 5.0 / 9.0 };

        // Tratto [ya, yb] della sezione di altezza alty in cui defox + defoy·y è negativa
        private static bool TrattoCompresso(double alty, double defox, double defoy, out double ya, out double yb)
        {
            ya = -0.5 * alty;
            yb = 0.5 * alty;
            if (defoy == 0.0)
                return defox < 0.0;
            double yn = -defox / defoy;
            if (defoy > 0.0)
                yb = Math.Min(yb, yn);
            else
                ya = Math.Max(ya, yn);
            return yb > ya;
        }

        /// <summary>
        /// Tensione del calcestruzzo con il diagramma parabola-rettangolo: per la deformazione
        /// eps (compressioni negative) restituisce la tensione di compressione, positiva:
        /// coeff·fcd·(2·r - r²) con r = -eps/epsc2 fino a epsc2, coeff·fcd fino a epscu. Oltre
        /// epscu vale coeff·fcd se plastico è vero, altrimenti 0; a trazione vale 0.
        /// </summary>
        public static double CsdParaRettSigma(double eps, double epsc2, double epscu, double fcd, double coeff, bool plastico)
        {
            if (eps >= 0.0)
                return 0.0;
            double ec = -eps;
            if (ec <= epsc2)
            {
                double r = ec / epsc2;
                return coeff * fcd * (2.0 * r - r * r);
            }
            if (ec <= epscu || plastico)
                return coeff * fcd;
            return 0.0;
        }

        /// <summary>
        /// Tensione dell'acciaio con il diagramma bilineare incrudente, simmetrico a trazione e
        /// compressione: elastico fino a fyd (deformazione epsyd), poi lineare fino a ftd
        /// (deformazione epsud). Oltre epsud vale ftd se plastico è vero, altrimenti 0. La
        /// tensione ha il segno della deformazione.
        /// </summary>
        public static double CsdBilatInclSigma(double eps, double fyd, double epsud, double ftd, double epsyd, bool plastico)
        {
            double a = Math.Abs(eps);
            double s;
            if (a <= epsyd)
                s = fyd * a / epsyd;
            else if (a <= epsud)
                s = fyd + (ftd - fyd) * (a - epsyd) / (epsud - epsyd);
            else
                s = plastico ? ftd : 0.0;
            return eps < 0.0 ? -s : s;
        }
    }
}
