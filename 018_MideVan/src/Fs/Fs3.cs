using System;
using System.Collections.Generic;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Termini delle aste delle strutture spaziali che si aggiungono a quelli piani di Fs2:
    /// trasformazione di riferimento, torsione e somma dei carichi.
    /// </summary>
    [StandardModule]
    public static partial class Fs3
    {
        /// <summary>
        /// Matrice 12x12 di trasformazione dell'asta con assi locali vi, vj, vk (versori nel
        /// riferimento globale): con dalag vero porta i vettori dal riferimento locale a quello
        /// globale (le colonne di ogni blocco sono i versori), altrimenti da quello globale a
        /// quello locale (le righe sono i versori).
        /// </summary>
        public static MatMatrice MatriceTrasformazioneAsta(G3dVettore vi, G3dVettore vj, G3dVettore vk, bool dalag)
        {
            double[,] r = new double[,]
            {
                { vi.u, vj.u, vk.u },
                { vi.v, vj.v, vk.v },
                { vi.w, vj.w, vk.w }
            };
            MatMatrice m = new MatMatrice(12, 12);
            for (int b = 0; b < 12; b += 3)
            {
                for (int i = 0; i < 3; i++)
                {
                    for (int j = 0; j < 3; j++)
                        m[b + i, b + j] = dalag ? r[i, j] : r[j, i];
                }
            }
            return m;
        }

        /// <summary>
        /// Somma dei carichi trapezi: q0 all'inizio e q1 alla fine dell'asta.
        /// </summary>
        public static void RisultanteCarichiTrapezi(IList<Fs3CarAstaTrapezio> lc, ref double q0, ref double q1)
        {
            q0 = 0.0;
            q1 = 0.0;
            foreach (Fs3CarAstaTrapezio c in lc)
            {
                q0 += c.Q0;
                q1 += c.Q1;
            }
        }

        /// <summary>
        /// Rigidezza torsionale G·J/l.
        /// </summary>
        public static void TerminiRigidezzaTraveTor(double l, double j, double g, ref double r)
        {
            r = g * j / l;
        }
    }
}
