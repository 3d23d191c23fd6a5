using System;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Operazioni sulle matrici: fattorizzazione LU con soluzione dei sistemi lineari,
    /// autovalori e autovettori delle matrici simmetriche (riduzione a tridiagonale e metodo QL)
    /// e prodotti tra matrici.
    /// </summary>
    [StandardModule]
    public static partial class MatMatrici
    {
        // ********************************************************************
        // Fattorizzazione LU
        // ********************************************************************

        /// <summary>
        /// Fattorizza la matrice quadrata a come P·a = L·U con pivot parziale per righe. In a
        /// restano U (triangolo superiore con la diagonale) e L (sotto la diagonale, con
        /// diagonale unitaria implicita); indx[k] è la riga scambiata con la k al passo k e d
        /// vale +1 o -1 secondo la parità degli scambi.
        /// </summary>
        public static void LUFattorizza(MatMatrice a, int[] indx, ref double d)
        {
            int n = a.NumRig;
            d = 1.0;
            for (int k = 0; k < n; k++)
            {
                // Pivot: il termine di modulo massimo nella colonna k, dalla riga k in giù
                int p = k;
                double vmax = Math.Abs(a[k, k]);
                for (int i = k + 1; i < n; i++)
                {
                    double v = Math.Abs(a[i, k]);
                    if (v > vmax)
                    {
                        vmax = v;
                        p = i;
                    }
                }
                if (vmax == 0.0 || double.IsNaN(vmax))
                    throw new Mat.ErrMatriceSingolareException("Matrice singolare.");
                indx[k] = p;
                if (p != k)
                {
                    for (int j = 0; j < n; j++)
                    {
                        double t = a[k, j];
                        a[k, j] = a[p, j];
                        a[p, j] = t;
                    }
                    d = -d;
                }
                double piv = a[k, k];
                for (int i = k + 1; i < n; i++)
                {
                    double f = a[i, k] / piv;
                    a[i, k] = f;
                    if (f == 0.0)
                        continue;
                    for (int j = k + 1; j < n; j++)
                        a[i, j] -= f * a[k, j];
                }
            }
        }

        /// <summary>
        /// Risolve a·x = b con a fattorizzata da LUFattorizza; b è sostituito dalla soluzione.
        /// </summary>
        public static void LURisolvi(MatMatrice a, int[] indx, MatVettore b)
        {
            int n = a.NumRig;
            // Stessi scambi di righe della fattorizzazione, nello stesso ordine
            for (int k = 0; k < n; k++)
            {
                int p = indx[k];
                if (p != k)
                {
                    double t = b[k];
                    b[k] = b[p];
                    b[p] = t;
                }
            }
            // L·y = P·b (diagonale di L unitaria)
            for (int i = 1; i < n; i++)
            {
                double s = b[i];
                for (int j = 0; j < i; j++)
                    s -= a[i, j] * b[j];
                b[i] = s;
            }
            // U·x = y
            for (int i = n - 1; i >= 0; i--)
            {
                double s = b[i];
                for (int j = i + 1; j < n; j++)
                    s -= a[i, j] * b[j];
                b[i] = s / a[i, i];
            }
        }

        // ********************************************************************
        // Autovalori di matrici simmetriche
        // ********************************************************************

        /// <summary>
        /// Riduce la matrice simmetrica a alla forma tridiagonale T = Qᵀ·a·Q con riflessioni di
        /// Householder. In d va la diagonale di T, in e la sottodiagonale (e[i] = T[i, i-1],
        /// e[0] = 0) e in a la matrice ortogonale Q, da passare a QlAuto.
        /// </summary>
        public static void QlTridiag(MatMatrice a, double[] d, double[] e)
        {
            int n = a.NumRig;
            double[,] t = new double[n, n];
            double[,] q = new double[n, n];
            for (int i = 0; i < n; i++)
            {
                for (int j = 0; j < n; j++)
                    t[i, j] = a[i, j];
                q[i, i] = 1.0;
            }
            double[] w = new double[n];
            double[] p = new double[n];
            for (int k = 0; k < n - 2; k++)
            {
                // Riflessione che annulla la colonna k sotto la sottodiagonale
                double nx = 0.0;
                for (int i = k + 1; i < n; i++)
                    nx += t[i, k] * t[i, k];
                nx = Math.Sqrt(nx);
                if (nx == 0.0)
                    continue;
                double alfa = t[k + 1, k] > 0.0 ? -nx : nx;
                for (int i = 0; i < n; i++)
                    w[i] = 0.0;
                w[k + 1] = t[k + 1, k] - alfa;
                for (int i = k + 2; i < n; i++)
                    w[i] = t[i, k];
                double nw = 0.0;
                for (int i = k + 1; i < n; i++)
                    nw += w[i] * w[i];
                nw = Math.Sqrt(nw);
                if (nw == 0.0)
                    continue;
                for (int i = k + 1; i < n; i++)
                    w[i] /= nw;
                // T <- P·T·P con P = I - 2·w·wᵀ: T - 2·w·qᵀ - 2·q·wᵀ, q = T·w - (wᵀ·T·w)·w
                double kk = 0.0;
                for (int i = 0; i < n; i++)
                {
                    double s = 0.0;
                    for (int j = k + 1; j < n; j++)
                        s += t[i, j] * w[j];
                    p[i] = s;
                    kk += w[i] * s;
                }
                for (int i = 0; i < n; i++)
                    p[i] -= kk * w[i];
                for (int i = 0; i < n; i++)
                {
                    for (int j = 0; j < n; j++)
                        t[i, j] -= 2.0 * (w[i] * p[j] + p[i] * w[j]);
                }
                // Q <- Q·P
                for (int i = 0; i < n; i++)
                {
                    double s = 0.0;
                    for (int j = k + 1; j < n; j++)
                        s += q[i, j] * w[j];
                    for (int j = k + 1; j < n; j++)
                        q[i, j] -= 2.0 * s * w[j];
                }
            }
            for (int i = 0; i < n; i++)
            {
                d[i] = t[i, i];
                e[i] = i > 0 ? t[i, i - 1] : 0.0;
                for (int j = 0; j < n; j++)
                    a[i, j] = q[i, j];
            }
        }

        /// <summary>
        /// Autovalori e autovettori della matrice tridiagonale simmetrica (d, e) di QlTridiag con
        /// il metodo QL implicito. Alla fine d contiene gli autovalori ed e è distrutto; le
        /// rotazioni sono accumulate in z, che passata come la Q di QlTridiag contiene alla fine
        /// gli autovettori della matrice di partenza, per colonne.
        /// </summary>
        public static void QlAuto(double[] d, double[] e, MatMatrice z)
        {
            int n = d.Length;
            // Da qui e[i] è il termine tra le righe i e i+1
            for (int i = 1; i < n; i++)
                e[i - 1] = e[i];
            if (n > 0)
                e[n - 1] = 0.0;
            int nz = z.NumRig;
            for (int l = 0; l < n; l++)
            {
                int iter = 0;
                while (true)
                {
                    // Cerca il primo termine fuori diagonale trascurabile da l in giù
                    int m;
                    for (m = l; m < n - 1; m++)
                    {
                        double dd = Math.Abs(d[m]) + Math.Abs(d[m + 1]);
                        if (Math.Abs(e[m]) <= 1e-15 * dd)
                            break;
                    }
                    if (m == l)
                        break;
                    if (++iter > 60)
                        throw new Mat.ErrMatriceInadattaException("Autovalori: il metodo QL non converge.");
                    // Spostamento di Wilkinson dal blocco 2x2 in alto
                    double g = (d[l + 1] - d[l]) / (2.0 * e[l]);
                    double r = Mat.Pitag(g, 1.0);
                    g = d[m] - d[l] + e[l] / (g + Mat.ConSegno(r, g));
                    double s = 1.0, c = 1.0, pp = 0.0;
                    int i;
                    bool annullato = false;
                    for (i = m - 1; i >= l; i--)
                    {
                        double f = s * e[i];
                        double b = c * e[i];
                        r = Mat.Pitag(f, g);
                        e[i + 1] = r;
                        if (r == 0.0)
                        {
                            // Termine annullato: si ricomincia con la matrice divisa in due
                            d[i + 1] -= pp;
                            e[m] = 0.0;
                            annullato = true;
                            break;
                        }
                        s = f / r;
                        c = g / r;
                        g = d[i + 1] - pp;
                        r = (d[i] - g) * s + 2.0 * c * b;
                        pp = s * r;
                        d[i + 1] = g + pp;
                        g = c * r - b;
                        for (int k = 0; k < nz; k++)
                        {
                            f = z[k, i + 1];
                            z[k, i + 1] = s * z[k, i] + c * f;
                            z[k, i] = c * z[k, i] - s * f;
                        }
                    }
                    if (annullato)
                        continue;
                    d[l] -= pp;
                    e[l] = g;
                    e[m] = 0.0;
                }
            }
        }

        /// <summary>
        /// Ordina gli autovalori in senso crescente, portando con loro le colonne di z.
        /// </summary>
        public static void QlOrdina(double[] d, MatMatrice z)
        {
            int n = d.Length;
            int nz = z.NumRig;
            for (int i = 0; i < n - 1; i++)
            {
                int k = i;
                for (int j = i + 1; j < n; j++)
                {
                    if (d[j] < d[k])
                        k = j;
                }
                if (k == i)
                    continue;
                double t = d[i];
                d[i] = d[k];
                d[k] = t;
                for (int r = 0; r < nz; r++)
                {
                    t = z[r, i];
                    z[r, i] = z[r, k];
                    z[r, k] = t;
                }
            }
        }

        // ********************************************************************
        // Prodotti
        // ********************************************************************

        /// <summary>
        /// Calcola r = b·c·bᵀ (o r = r + b·c·bᵀ se somma è vero), con c quadrata; tipicamente
        /// la rigidezza globale di un elemento dalla locale c e dalla matrice b di
        /// trasformazione da locale a globale.
        /// </summary>
        public static void MoltiplicaMatriciBCBt(MatMatrice r, MatMatrice b, MatMatrice c, bool somma)
        {
            int nb = b.NumRig;
            int nc = b.NumCol;
            if (!c.Quadrata() || c.NumRig != nc)
                throw new Mat.ErrMatriceInadattaException("Matrici con dimensioni incompatibili.");
            if (r.NumRig != nb || r.NumCol != nb)
                throw new Mat.ErrMatriceInadattaException("Matrice risultato con dimensioni inadatte.");
            // bc = b·c, poi r = bc·bᵀ
            double[,] bc = new double[nb, nc];
            for (int i = 0; i < nb; i++)
            {
                for (int j = 0; j < nc; j++)
                {
                    double s = 0.0;
                    for (int k = 0; k < nc; k++)
                        s += b[i, k] * c[k, j];
                    bc[i, j] = s;
                }
            }
            for (int i = 0; i < nb; i++)
            {
                for (int j = 0; j < nb; j++)
                {
                    double s = 0.0;
                    for (int k = 0; k < nc; k++)
                        s += bc[i, k] * b[j, k];
                    r[i, j] = somma ? r[i, j] + s : s;
                }
            }
        }
    }
}
