using System;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Funzioni speciali: logaritmo della funzione gamma, funzione beta incompleta
    /// regolarizzata e funzione d'errore complementare, con le rispettive inverse.
    /// </summary>
    [StandardModule]
    public static partial class MatFunz
    {
        private const double EPS = 1e-15;
        private const double PICCOLO = 1e-300;
        private const int MAXIT = 1000;

        /// <summary>
        /// Logaritmo naturale di Γ(x) per x &gt; 0.
        /// </summary>
        public static double GammLn(double x)
        {
            if (x <= 0.0)
                throw new ArgumentOutOfRangeException("x", "GammLn: argomento negativo o nullo.");
            // Si porta l'argomento oltre 15 con Γ(x+1) = x·Γ(x), poi si usa la serie di
            // Stirling, il cui primo termine trascurato vale meno di 1e-14.
            double sl = 0.0;
            while (x < 15.0)
            {
                sl += Math.Log(x);
                x += 1.0;
            }
            double x2 = 1.0 / (x * x);
            double ser = (1.0 / 12.0 - x2 * (1.0 / 360.0 - x2 * (1.0 / 1260.0 - x2 * (1.0 / 1680.0)))) / x;
            return (x - 0.5) * Math.Log(x) - x + 0.91893853320467274178 + ser - sl;
        }

        /// <summary>
        /// Funzione beta incompleta regolarizzata I_x(a, b), per a, b &gt; 0 e 0 ≤ x ≤ 1.
        /// </summary>
        public static double BetaI(double a, double b, double x)
        {
            if (x < 0.0 || x > 1.0)
                throw new ArgumentOutOfRangeException("x", "BetaI: x fuori dall'intervallo [0, 1].");
            if (x == 0.0)
                return 0.0;
            if (x == 1.0)
                return 1.0;
            double lbt = GammLn(a + b) - GammLn(a) - GammLn(b) + a * Math.Log(x) + b * Math.Log(1.0 - x);
            double bt = Math.Exp(lbt);
            // La frazione continua converge in fretta per x < (a+1)/(a+b+2); oltre si usa la
            // simmetria I_x(a, b) = 1 - I_(1-x)(b, a).
            if (x < (a + 1.0) / (a + b + 2.0))
                return bt * BetaFC(a, b, x) / a;
            return 1.0 - bt * BetaFC(b, a, 1.0 - x) / b;
        }

        // Frazione continua della beta incompleta, valutata con il metodo di Lentz
        private static double BetaFC(double a, double b, double x)
        {
            double c = 1.0;
            double d = 1.0 - (a + b) * x / (a + 1.0);
            if (Math.Abs(d) < PICCOLO)
                d = PICCOLO;
            d = 1.0 / d;
            double h = d;
            for (int m = 1; m <= MAXIT; m++)
            {
                int m2 = 2 * m;
                // Termine pari
                double aa = m * (b - m) * x / ((a + m2 - 1.0) * (a + m2));
                d = 1.0 + aa * d;
                if (Math.Abs(d) < PICCOLO)
                    d = PICCOLO;
                c = 1.0 + aa / c;
                if (Math.Abs(c) < PICCOLO)
                    c = PICCOLO;
                d = 1.0 / d;
                h *= d * c;
                // Termine dispari
                aa = -(a + m) * (a + b + m) * x / ((a + m2) * (a + m2 + 1.0));
                d = 1.0 + aa * d;
                if (Math.Abs(d) < PICCOLO)
                    d = PICCOLO;
                c = 1.0 + aa / c;
                if (Math.Abs(c) < PICCOLO)
                    c = PICCOLO;
                d = 1.0 / d;
                double del = d * c;
                h *= del;
                if (Math.Abs(del - 1.0) < EPS)
                    return h;
            }
            throw new ArithmeticException("BetaI: la frazione continua non converge.");
        }

        /// <summary>
        /// Inversa della beta incompleta regolarizzata: il valore x per cui I_x(a, b) = p.
        /// </summary>
        public static double InvBetaI(double p, double a, double b)
        {
            if (p <= 0.0)
                return 0.0;
            if (p >= 1.0)
                return 1.0;
            // Newton protetto da bisezione: I_x è crescente in x, per cui [x0, x1] racchiude
            // sempre la soluzione.
            double x0 = 0.0, x1 = 1.0;
            double x = a / (a + b);
            double lnb = GammLn(a) + GammLn(b) - GammLn(a + b);
            for (int it = 0; it < 200; it++)
            {
                double f = BetaI(a, b, x) - p;
                if (f == 0.0)
                    return x;
                if (f < 0.0)
                    x0 = x;
                else
                    x1 = x;
                double df = Math.Exp((a - 1.0) * Math.Log(x) + (b - 1.0) * Math.Log(1.0 - x) - lnb);
                double xn = x - f / df;
                if (double.IsNaN(xn) || xn <= x0 || xn >= x1)
                    xn = 0.5 * (x0 + x1);
                if (Math.Abs(xn - x) <= 1e-15 * Math.Max(1.0, Math.Abs(x)) || x1 - x0 <= 1e-16)
                    return xn;
                x = xn;
            }
            return x;
        }

        /// <summary>
        /// Funzione d'errore complementare erfc(x) = 1 - erf(x).
        /// </summary>
        public static double Erfc(double x)
        {
            if (x < 0.0)
                return 2.0 - Erfc(-x);
            if (x == 0.0)
                return 1.0;
            // erfc(x) = Q(1/2, x²), gamma incompleta complementare regolarizzata
            return GammaQ(0.5, x * x);
        }

        /// <summary>
        /// Inversa della funzione d'errore complementare: il valore x per cui erfc(x) = p,
        /// con 0 &lt; p &lt; 2.
        /// </summary>
        public static double InvErfc(double p)
        {
            if (p >= 2.0)
                return -100.0;
            if (p <= 0.0)
                return 100.0;
            if (p > 1.0)
                return -InvErfc(2.0 - p);
            // Qui x ≥ 0: Newton protetto da bisezione su erfc, decrescente in x
            double x0 = 0.0, x1 = 27.0;
            double x = Math.Sqrt(-Math.Log(0.5 * p));
            for (int it = 0; it < 200; it++)
            {
                double f = Erfc(x) - p;
                if (f == 0.0)
                    return x;
                if (f > 0.0)
                    x0 = x;
                else
                    x1 = x;
                double df = -1.1283791670955125739 * Math.Exp(-x * x);
                double xn = x - f / df;
                if (double.IsNaN(xn) || xn <= x0 || xn >= x1)
                    xn = 0.5 * (x0 + x1);
                if (Math.Abs(xn - x) <= 1e-15 * Math.Max(1.0, x) || x1 - x0 <= 1e-16)
                    return xn;
                x = xn;
            }
            return x;
        }

        // Gamma incompleta complementare regolarizzata Q(a, x)
        private static double GammaQ(double a, double x)
        {
            double lg = GammLn(a);
            if (x < a + 1.0)
            {
                // Serie di P(a, x), poi Q = 1 - P
                double ap = a;
                double del = 1.0 / a;
                double sum = del;
                for (int n = 1; n <= MAXIT; n++)
                {
                    ap += 1.0;
                    del *= x / ap;
                    sum += del;
                    if (Math.Abs(del) < Math.Abs(sum) * EPS)
                        break;
                }
                return 1.0 - sum * Math.Exp(-x + a * Math.Log(x) - lg);
            }
            else
            {
                // Frazione continua di Q(a, x), metodo di Lentz
                double b = x + 1.0 - a;
                double c = 1.0 / PICCOLO;
                double d = 1.0 / b;
                double h = d;
                for (int i = 1; i <= MAXIT; i++)
                {
                    double an = -i * (i - a);
                    b += 2.0;
                    d = an * d + b;
                    if (Math.Abs(d) < PICCOLO)
                        d = PICCOLO;
                    c = b + an / c;
                    if (Math.Abs(c) < PICCOLO)
                        c = PICCOLO;
                    d = 1.0 / d;
                    double del = d * c;
                    h *= del;
                    if (Math.Abs(del - 1.0) < EPS)
                        break;
                }
                return Math.Exp(-x + a * Math.Log(x) - lg) * h;
            }
        }
    }
}
