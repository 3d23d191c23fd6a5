using System;
using System.Collections.Generic;

namespace MideVan
{
    /// <summary>
    /// Modulo G3d: funzioni di geometria nello spazio (distanze, proiezioni, aree, volumi).
    /// </summary>
    public static class G3d
    {
        // tolleranza predefinita sulle distanze
        private const double PREC = 1e-08;

        #region " Distanze e punti "

        public static double DistanzaPuntoPunto(G3dPunto a, G3dPunto b)
        {
            return Math.Sqrt(DistanzaPuntoPunto2(a, b));
        }

        public static double DistanzaPuntoPunto2(G3dPunto a, G3dPunto b)
        {
            double dx = b.x - a.x, dy = b.y - a.y, dz = b.z - a.z;
            return dx * dx + dy * dy + dz * dz;
        }

        /// <summary>
        /// Distanza quadratica di p dal segmento ab.
        /// </summary>
        public static double DistanzaPuntoSegmento2(G3dPunto p, G3dPunto a, G3dPunto b)
        {
            G3dVettore v = new G3dVettore(a, b);
            double l2 = v.Modulo2;
            if (l2 <= 0.0)
                return DistanzaPuntoPunto2(p, a);
            double t = v.ProdScal(a, p) / l2;
            t = Math.Min(Math.Max(t, 0.0), 1.0);
            return DistanzaPuntoPunto2(p, a + t * v);
        }

        /// <summary>
        /// Distanza quadratica di p dalla retta per p0 di direzione v.
        /// </summary>
        public static double DistanzaPuntoRetta2(G3dPunto p, G3dPunto p0, G3dVettore v)
        {
            G3dPunto pp = p0;
            ProiettaPuntoSuRetta(p0, v, p, ref pp);
            return DistanzaPuntoPunto2(p, pp);
        }

        /// <summary>
        /// Punto del segmento ab di parametro t (0 in a, 1 in b); senza t il punto medio.
        /// </summary>
        public static G3dPunto PuntoMedio(G3dPunto a, G3dPunto b, double t = 0.5)
        {
            return new G3dPunto(a.x + t * (b.x - a.x), a.y + t * (b.y - a.y), a.z + t * (b.z - a.z));
        }

        /// <summary>
        /// Proiezione pp di p sulla retta per p0 di direzione v.
        /// </summary>
        public static void ProiettaPuntoSuRetta(G3dPunto p0, G3dVettore v, G3dPunto p, ref G3dPunto pp)
        {
            double l2 = v.Modulo2;
            if (l2 <= 0.0)
            {
                pp = p0;
                return;
            }
            pp = p0 + (v.ProdScal(p0, p) / l2) * v;
        }

        /// <summary>
        /// Proietta p sulla retta del segmento ab.
        /// </summary>
        /// <returns>True se la proiezione cade nel segmento.</returns>
        public static bool ProiettaPuntoSuSegmento(G3dPunto a, G3dPunto b, G3dPunto p, ref G3dPunto ppr)
        {
            G3dVettore v = new G3dVettore(a, b);
            double l2 = v.Modulo2;
            if (l2 <= 0.0)
            {
                ppr = a;
                return p.Equals(a);
            }
            double t = v.ProdScal(a, p) / l2;
            ppr = a + t * v;
            return t >= 0.0 && t <= 1.0;
        }

        /// <summary>
        /// Proiezione ppr di p sul piano per pp di normale n.
        /// </summary>
        public static void ProiettaPuntoSuPiano(G3dPunto p, G3dPunto pp, G3dVettore n, ref G3dPunto ppr)
        {
            double l2 = n.Modulo2;
            if (l2 <= 0.0)
            {
                ppr = p;
                return;
            }
            ppr = p - (n.ProdScal(pp, p) / l2) * n;
        }

        /// <summary>
        /// Componente di v nel piano di normale n.
        /// </summary>
        public static G3dVettore ProiettaVettoreSuPiano(G3dVettore v, G3dVettore n)
        {
            double l2 = n.Modulo2;
            if (l2 <= 0.0)
                return v;
            return v - (v.ProdScal(n) / l2) * n;
        }

        /// <summary>
        /// Angolo tra i vettori a e b, in [0, pi].
        /// </summary>
        public static double AngoloMin(G3dVettore a, G3dVettore b)
        {
            return Math.Atan2(a.ProdVett(b).Modulo, a.ProdScal(b));
        }

        /// <summary>
        /// Momento della forza f applicata in p rispetto al polo c.
        /// </summary>
        public static G3dVettore MomentoPolare(G3dVettore f, G3dPunto p, G3dPunto c)
        {
            return new G3dVettore(c, p).ProdVett(f);
        }

        #endregion

        #region " Aree e volumi "

        /// <summary>
        /// Doppio dell'area del triangolo abc.
        /// </summary>
        public static double AreaTriangolo2(G3dPunto a, G3dPunto b, G3dPunto c)
        {
            return new G3dVettore(a, b).ProdVett(a, c).Modulo;
        }

        /// <summary>
        /// Area con segno degli n vertici v proiettati sul piano di normale nrm (positiva se
        /// antiorari guardando dalla punta della normale).
        /// </summary>
        public static double AreaPoli(IList<G3dPunto> v, int n, G3dVettore nrm)
        {
            nrm.Versore();
            G3dVettore s = G3dVettore.Zero;
            for (int i = 0; i < n; i++)
            {
                G3dPunto a = v[i], b = v[(i + 1) % n];
                s.Somma(new G3dVettore(a.y * b.z - a.z * b.y, a.z * b.x - a.x * b.z, a.x * b.y - a.y * b.x));
            }
            return 0.5 * s.ProdScal(nrm);
        }

        /// <summary>
        /// Volume del tetraedro abcd.
        /// </summary>
        public static double VolumeTetraedro(G3dPunto a, G3dPunto b, G3dPunto c, G3dPunto d)
        {
            return Math.Abs(new G3dVettore(a, b).ProdScal(new G3dVettore(a, c).ProdVett(a, d))) / 6.0;
        }

        /// <summary>
        /// Volume del solido compreso tra i triangoli a0a1a2 e b0b1b2, con ai corrispondente a bi,
        /// scomposto in tre tetraedri.
        /// </summary>
        public static double VolumeTraTriangoli(G3dPunto a0, G3dPunto a1, G3dPunto a2, G3dPunto b0, G3dPunto b1, G3dPunto b2)
        {
            return VolumeTetraedro(a0, a1, a2, b0) + VolumeTetraedro(a1, a2, b0, b1) + VolumeTetraedro(a2, b0, b1, b2);
        }

        #endregion

        #region " Intersezioni "

        /// <summary>
        /// Posizione del punto pi in cui il raggio da p0 con direzione vr raggiunge il triangolo
        /// p0t-p1t-p2t di normale nt. Se il raggio giace nel piano del triangolo pi è il punto in
        /// cui il raggio lascia il triangolo.
        /// </summary>
        /// <returns>
        /// -1 nessun punto, 0 vertice p0t, 1 vertice p1t, 2 vertice p2t, 3 lato p0t-p1t,
        /// 4 lato p0t-p2t, 5 lato p1t-p2t, 6 interno della faccia.
        /// </returns>
        public static int PosizioneRaggioTriangolo(G3dPunto p0, G3dVettore vr, G3dPunto p0t, G3dPunto p1t, G3dPunto p2t,
            G3dVettore nt, ref G3dPunto pi, double prec)
        {
            nt.Versore();
            if (nt.Nullo() || vr.Nullo())
                return -1;
            double dn = vr.ProdScal(nt);
            double dp = nt.ProdScal(p0t, p0);
            if (Math.Abs(dn) > prec * vr.Modulo)
            {
                // raggio incidente al piano
                double t = -dp / dn;
                if (t < -prec)
                    return -1;
                pi = p0 + t * vr;
            }
            else
            {
                // raggio nel piano: punto di uscita dal triangolo (intersezione più lontana)
                if (Math.Abs(dp) > prec)
                    return -1;
                G3dPunto[] tv = { p0t, p1t, p2t };
                double tmax = double.NegativeInfinity;
                for (int k = 0; k < 3; k++)
                {
                    G3dPunto a = tv[k], b = tv[(k + 1) % 3];
                    G3dVettore ab = new G3dVettore(a, b);
                    G3dVettore w = ab.ProdVett(nt);
                    double den = vr.ProdScal(w);
                    if (Math.Abs(den) <= prec * vr.Modulo * ab.Modulo)
                        continue;
                    double t = w.ProdScal(p0, a) / den;
                    G3dPunto q = p0 + t * vr;
                    double s = ab.ProdScal(a, q) / ab.Modulo2;
                    if (t > tmax && s >= -prec && s <= 1.0 + prec)
                    {
                        tmax = t;
                        pi = q;
                    }
                }
                if (double.IsNegativeInfinity(tmax) || tmax < -prec)
                    return -1;
            }
            return PosizioneNelTriangolo(pi, p0t, p1t, p2t, nt, prec);
        }

        // posizione di p (nel piano) rispetto al triangolo: codici come PosizioneRaggioTriangolo
        private static int PosizioneNelTriangolo(G3dPunto p, G3dPunto a, G3dPunto b, G3dPunto c, G3dVettore nt, double prec)
        {
            if (DistanzaPuntoPunto2(p, a) <= prec * prec) return 0;
            if (DistanzaPuntoPunto2(p, b) <= prec * prec) return 1;
            if (DistanzaPuntoPunto2(p, c) <= prec * prec) return 2;
            if (DistanzaPuntoSegmento2(p, a, b) <= prec * prec) return 3;
            if (DistanzaPuntoSegmento2(p, a, c) <= prec * prec) return 4;
            if (DistanzaPuntoSegmento2(p, b, c) <= prec * prec) return 5;
            // interno se p sta dalla stessa parte dei tre lati
            double s0 = new G3dVettore(a, b).ProdVett(a, p).ProdScal(nt);
            double s1 = new G3dVettore(b, c).ProdVett(b, p).ProdScal(nt);
            double s2 = new G3dVettore(c, a).ProdVett(c, p).ProdScal(nt);
            if ((s0 > 0 && s1 > 0 && s2 > 0) || (s0 < 0 && s1 < 0 && s2 < 0))
                return 6;
            return -1;
        }

        #endregion
    }
}
