using System;
using System.Collections.Generic;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Termini di rigidezza e termini noti (forze nodali equivalenti ai carichi) delle aste delle
    /// strutture piane, nel riferimento locale: per nodo, spostamento assiale, spostamento
    /// trasversale e rotazione. Le convenzioni sono quelle di Sdc.
    /// </summary>
    [StandardModule]
    public static partial class Fs2
    {
        // ********************************************************************
        // Trasformazione di riferimento e carichi
        // ********************************************************************

        /// <summary>
        /// Matrice 6x6 di trasformazione dell'asta con asse inclinato di ang sull'asse X
        /// globale: con dalag vero porta i vettori dal riferimento locale a quello globale
        /// (g = T·l), altrimenti da quello globale a quello locale.
        /// </summary>
        public static MatMatrice MatriceTrasformazioneAsta(double ang, bool dalag)
        {
            double cs = Math.Cos(ang);
            double sn = dalag ? Math.Sin(ang) : -Math.Sin(ang);
            MatMatrice m = new MatMatrice(6, 6);
            for (int k = 0; k < 6; k += 3)
            {
                m[k, k] = cs;
                m[k, k + 1] = -sn;
                m[k + 1, k] = sn;
                m[k + 1, k + 1] = cs;
                m[k + 2, k + 2] = 1.0;
            }
            return m;
        }

        /// <summary>
        /// Somma dei carichi trapezi assiali: q0 all'inizio e q1 alla fine dell'asta.
        /// </summary>
        public static void RisultanteCarichiTrapeziX(IList<Fs2CarAstaTrapezioXLoc> lc, ref double q0, ref double q1)
        {
            q0 = 0.0;
            q1 = 0.0;
            foreach (Fs2CarAstaTrapezioXLoc c in lc)
            {
                q0 += c.Q0;
                q1 += c.Q1;
            }
        }

        /// <summary>
        /// Somma dei carichi trapezi trasversali: q0 all'inizio e q1 alla fine dell'asta.
        /// </summary>
        public static void RisultanteCarichiTrapeziY(IList<Fs2CarAstaTrapezioYLoc> lc, ref double q0, ref double q1)
        {
            q0 = 0.0;
            q1 = 0.0;
            foreach (Fs2CarAstaTrapezioYLoc c in lc)
            {
                q0 += c.Q0;
                q1 += c.Q1;
            }
        }

        // ********************************************************************
        // Asta e trave senza suolo
        // ********************************************************************

        /// <summary>
        /// Rigidezza assiale E·A/l.
        /// </summary>
        public static void TerminiRigidezzaTraveLon(double l, double a, double e, ref double r11)
        {
            r11 = e * a / l;
        }

        /// <summary>
        /// Termini di rigidezza flessionale della trave incastrata agli estremi: 2EJ/l, 4EJ/l,
        /// 6EJ/l² e 12EJ/l³.
        /// </summary>
        public static void TerminiRigidezzaTraveTraIncInc(double l, double j, double e, ref double r2, ref double r4, ref double r6, ref double r12)
        {
            double ej = e * j;
            r2 = 2.0 * ej / l;
            r4 = 4.0 * ej / l;
            r6 = 6.0 * ej / (l * l);
            r12 = 12.0 * ej / (l * l * l);
        }

        /// <summary>
        /// Termini di rigidezza flessionale della trave incastrata a un estremo e incernierata
        /// all'altro: 3EJ/l, 3EJ/l² e 3EJ/l³.
        /// </summary>
        public static void TerminiRigidezzaTraveTraIncCer(double l, double j, double e, ref double r1, ref double r2, ref double r3)
        {
            double ej = e * j;
            r1 = 3.0 * ej / l;
            r2 = 3.0 * ej / (l * l);
            r3 = 3.0 * ej / (l * l * l);
        }

        /// <summary>
        /// Forze nodali equivalenti al carico assiale trapezio da p0 a p1.
        /// </summary>
        public static void TerminiNotiCarLonTraveIncInc(double p0, double p1, double l, ref double tn0, ref double tn1)
        {
            tn0 = l * (2.0 * p0 + p1) / 6.0;
            tn1 = l * (p0 + 2.0 * p1) / 6.0;
        }

        /// <summary>
        /// Forze nodali equivalenti al carico trasversale trapezio da q0 a q1 per la trave
        /// incastrata agli estremi: forza e momento all'inizio, forza e momento alla fine.
        /// </summary>
        public static void TerminiNotiCarTraTraveIncInc(double q0, double q1, double l, ref double tn1, ref double tn2, ref double tn4, ref double tn5)
        {
            tn1 = l * (7.0 * q0 + 3.0 * q1) / 20.0;
            tn2 = l * l * (3.0 * q0 + 2.0 * q1) / 60.0;
            tn4 = l * (3.0 * q0 + 7.0 * q1) / 20.0;
            tn5 = -l * l * (2.0 * q0 + 3.0 * q1) / 60.0;
        }

        /// <summary>
        /// Come TerminiNotiCarTraTraveIncInc, per la trave incastrata all'inizio e incernierata
        /// alla fine.
        /// </summary>
        public static void TerminiNotiCarTraTraveIncCer(double q0, double q1, double l, ref double tn1, ref double tn2, ref double tn4, ref double tn5)
        {
            tn1 = l * (16.0 * q0 + 9.0 * q1) / 40.0;
            tn2 = l * l * (8.0 * q0 + 7.0 * q1) / 120.0;
            tn4 = l * (4.0 * q0 + 11.0 * q1) / 40.0;
            tn5 = 0.0;
        }

        /// <summary>
        /// Come TerminiNotiCarTraTraveIncInc, per la trave incernierata all'inizio e incastrata
        /// alla fine.
        /// </summary>
        public static void TerminiNotiCarTraTraveCerInc(double q0, double q1, double l, ref double tn1, ref double tn2, ref double tn4, ref double tn5)
        {
            tn1 = l * (11.0 * q0 + 4.0 * q1) / 40.0;
            tn2 = 0.0;
            tn4 = l * (9.0 * q0 + 16.0 * q1) / 40.0;
            tn5 = -l * l * (7.0 * q0 + 8.0 * q1) / 120.0;
        }

        /// <summary>
        /// Come TerminiNotiCarTraTraveIncInc, per la trave incernierata agli estremi.
        /// </summary>
        public static void TerminiNotiCarTraTraveCerCer(double q0, double q1, double l, ref double tn1, ref double tn2, ref double tn4, ref double tn5)
        {
            tn1 = l * (2.0 * q0 + q1) / 6.0;
            tn2 = 0.0;
            tn4 = l * (q0 + 2.0 * q1) / 6.0;
            tn5 = 0.0;
        }

        // ********************************************************************
        // Asta e trave su suolo elastico (Winkler)
        // ********************************************************************

        /// <summary>
        /// Rigidezza assiale dell'asta su suolo elastico di modulo k: r11 e r31 sono le forze
        /// all'inizio e alla fine per spostamento unitario dell'inizio, r14 e r34 le stesse per
        /// spostamento unitario della fine.
        /// </summary>
        public static void TerminiRigidezzaTraveWinkler(double l, double a, double e, double k, ref double r11, ref double r31, ref double r14, ref double r34)
        {
            double ea = e * a;
            double s0, s1, d00, d01, d10, d11;
            Sdc.WinklerAssiale(l, ea, k, 0.0, out s0, out s1, out d00, out d01);
            Sdc.WinklerAssiale(l, ea, k, l, out s0, out s1, out d10, out d11);
            // Forza all'inizio -N(0) e alla fine +N(l)
            r11 = -ea * d00;
            r31 = -ea * d01;
            r14 = ea * d10;
            r34 = ea * d11;
        }

        /// <summary>
        /// Matrice di rigidezza flessionale della trave su suolo elastico di modulo k, per
        /// righe, sui gradi di libertà (spostamento, rotazione) dell'inizio e della fine.
        /// </summary>
        public static void TerminiRigidezzaTraveWinkler(double l, double j, double e, double k,
            ref double k11, ref double k12, ref double k13, ref double k14,
            ref double k21, ref double k22, ref double k23, ref double k24,
            ref double k31, ref double k32, ref double k33, ref double k34,
            ref double k41, ref double k42, ref double k43, ref double k44)
        {
            double[,] r = RigidezzaWinkler(l, j, e, k);
            k11 = r[0, 0]; k12 = r[0, 1]; k13 = r[0, 2]; k14 = r[0, 3];
            k21 = r[1, 0]; k22 = r[1, 1]; k23 = r[1, 2]; k24 = r[1, 3];
            k31 = r[2, 0]; k32 = r[2, 1]; k33 = r[2, 2]; k34 = r[2, 3];
            k41 = r[3, 0]; k42 = r[3, 1]; k43 = r[3, 2]; k44 = r[3, 3];
        }

        /// <summary>
        /// Termini che, applicati agli spostamenti e alle rotazioni degli estremi (spostamento e
        /// rotazione all'inizio, spostamento e rotazione alla fine), danno la forza e la coppia
        /// all'inizio e la forza e la coppia alla fine che, applicate a una trave infinita su
        /// suolo elastico, producono quegli spostamenti; per righe, in quest'ordine.
        /// </summary>
        public static void TerminiRigidezzaTraveWinklerInf(double l, double j, double e, double k,
            ref double a11, ref double a12, ref double a13, ref double a14,
            ref double a21, ref double a22, ref double a23, ref double a24,
            ref double a31, ref double a32, ref double a33, ref double a34,
            ref double a41, ref double a42, ref double a43, ref double a44)
        {
            double[,] r = Inverti4(SpostamentiWinklerInf(l, j, e, k));
            a11 = r[0, 0]; a12 = r[0, 1]; a13 = r[0, 2]; a14 = r[0, 3];
            a21 = r[1, 0]; a22 = r[1, 1]; a23 = r[1, 2]; a24 = r[1, 3];
            a31 = r[2, 0]; a32 = r[2, 1]; a33 = r[2, 2]; a34 = r[2, 3];
            a41 = r[3, 0]; a42 = r[3, 1]; a43 = r[3, 2]; a44 = r[3, 3];
        }

        /// <summary>
        /// Spostamenti e rotazioni degli estremi della soluzione particolare q(x)/k della trave
        /// su suolo elastico sotto il carico trasversale da q0 a q1.
        /// </summary>
        public static void SpostamentiCarTraTraveWinkler(double l, double k, double q0, double q1, ref double sy0, ref double sy1, ref double rz0, ref double rz1)
        {
            sy0 = q0 / k;
            sy1 = q1 / k;
            rz0 = (q1 - q0) / (l * k);
            rz1 = rz0;
        }

        /// <summary>
        /// Forze nodali equivalenti al carico assiale trapezio sull'asta su suolo elastico.
        /// </summary>
        public static void TerminiNotiCarLonTraveWinkler(double p0, double p1, double l, double a, double e, double k, ref double tn0, ref double tn1)
        {
            double r11 = 0.0, r31 = 0.0, r14 = 0.0, r34 = 0.0;
            TerminiRigidezzaTraveWinkler(l, a, e, k, ref r11, ref r31, ref r14, ref r34);
            // Rigidezza per gli spostamenti della soluzione particolare p(x)/k, meno le forze
            // di estremità della stessa (sforzo normale costante E·A·(p1-p0)/(l·k))
            double u0 = p0 / k, u1 = p1 / k;
            double np = e * a * (p1 - p0) / (l * k);
            tn0 = r11 * u0 + r31 * u1 + np;
            tn1 = r14 * u0 + r34 * u1 - np;
        }

        /// <summary>
        /// Forze nodali equivalenti al carico trasversale trapezio sulla trave su suolo elastico:
        /// forza e momento all'inizio, forza e momento alla fine.
        /// </summary>
        public static void TerminiNotiCarTraTraveWinkler(double q0, double q1, double l, double j, double e, double k, ref double tn1, ref double tn2, ref double tn4, ref double tn5)
        {
            // La soluzione particolare q(x)/k è lineare e non ha momento né taglio: bastano le
            // rigidezze applicate ai suoi spostamenti di estremità
            double[,] r = RigidezzaWinkler(l, j, e, k);
            double[] d = new double[] { q0 / k, (q1 - q0) / (l * k), q1 / k, (q1 - q0) / (l * k) };
            double[] t = new double[4];
            for (int i = 0; i < 4; i++)
            {
                for (int c = 0; c < 4; c++)
                    t[i] += r[i, c] * d[c];
            }
            tn1 = t[0];
            tn2 = t[1];
            tn4 = t[2];
            tn5 = t[3];
        }

        // Spostamenti e rotazioni degli estremi (righe) prodotti da forza e coppia unitarie
        // all'inizio e alla fine (colonne) di una trave infinita su suolo elastico
        private static double[,] SpostamentiWinklerInf(double l, double j, double e, double k)
        {
            double[,] a = new double[4, 4];
            for (int c = 0; c < 4; c++)
            {
                // Distanze con segno dei due estremi dal punto di carico
                double x0 = c < 2 ? 0.0 : -l;
                double x1 = c < 2 ? l : 0.0;
                if (c % 2 == 0)
                {
                    a[0, c] = Sdc.WinklerInfCarConSpoY(e, j, k, 1.0, x0);
                    a[1, c] = Sdc.WinklerInfCarConRotZ(e, j, k, 1.0, x0);
                    a[2, c] = Sdc.WinklerInfCarConSpoY(e, j, k, 1.0, x1);
                    a[3, c] = Sdc.WinklerInfCarConRotZ(e, j, k, 1.0, x1);
                }
                else
                {
                    a[0, c] = Sdc.WinklerInfCopConSpoY(e, j, k, 1.0, x0);
                    a[1, c] = Sdc.WinklerInfCopConRotZ(e, j, k, 1.0, x0);
                    a[2, c] = Sdc.WinklerInfCopConSpoY(e, j, k, 1.0, x1);
                    a[3, c] = Sdc.WinklerInfCopConRotZ(e, j, k, 1.0, x1);
                }
            }
            return a;
        }

        // Rigidezza della trave su suolo elastico: le soluzioni della trave infinita caricata
        // agli estremi sono una base delle soluzioni della trave finita, per cui la rigidezza è
        // (forze di estremità delle quattro soluzioni)·(loro spostamenti di estremità)^-1.
        // Le forze di estremità sono T e -M all'inizio, -T e M alla fine, prese dal lato interno.
        private static double[,] RigidezzaWinkler(double l, double j, double e, double k)
        {
            double[,] f = new double[4, 4];
            const double dx = 1e-300;
            for (int c = 0; c < 4; c++)
            {
                double x0 = c < 2 ? dx : -l;
                double x1 = c < 2 ? l : -dx;
                if (c % 2 == 0)
                {
                    f[0, c] = Sdc.WinklerInfCarConTag(e, j, k, 1.0, x0);
                    f[1, c] = -Sdc.WinklerInfCarConMom(e, j, k, 1.0, x0);
                    f[2, c] = -Sdc.WinklerInfCarConTag(e, j, k, 1.0, x1);
                    f[3, c] = Sdc.WinklerInfCarConMom(e, j, k, 1.0, x1);
                }
                else
                {
                    f[0, c] = Sdc.WinklerInfCopConTag(e, j, k, 1.0, x0);
                    f[1, c] = -Sdc.WinklerInfCopConMom(e, j, k, 1.0, x0);
                    f[2, c] = -Sdc.WinklerInfCopConTag(e, j, k, 1.0, x1);
                    f[3, c] = Sdc.WinklerInfCopConMom(e, j, k, 1.0, x1);
                }
            }
            double[,] ai = Inverti4(SpostamentiWinklerInf(l, j, e, k));
            double[,] r = new double[4, 4];
            for (int i = 0; i < 4; i++)
            {
                for (int c = 0; c < 4; c++)
                {
                    double s = 0.0;
                    for (int t = 0; t < 4; t++)
                        s += f[i, t] * ai[t, c];
                    r[i, c] = s;
                }
            }
            return r;
        }

        // Inversa di una matrice 4x4 con la fattorizzazione LU
        private static double[,] Inverti4(double[,] a)
        {
            MatMatrice m = new MatMatrice(4, 4);
            for (int i = 0; i < 4; i++)
            {
                for (int c = 0; c < 4; c++)
                    m[i, c] = a[i, c];
            }
            int[] indx = new int[4];
            double d = 0.0;
            MatMatrici.LUFattorizza(m, indx, ref d);
            double[,] r = new double[4, 4];
            for (int c = 0; c < 4; c++)
            {
                MatVettore v = new MatVettore(4);
                v[c] = 1.0;
                MatMatrici.LURisolvi(m, indx, v);
                for (int i = 0; i < 4; i++)
                    r[i, c] = v[i];
            }
            return r;
        }
    }
}
