using System;
using System.Collections.Generic;
using System.Drawing;

namespace MideVan {
    /// <summary>
    /// Modulo Cad: disegno delle primitive con i loro stili. I punti passano dal riferimento
    /// reale al foglio [mm] con tr_rf e dal foglio al dispositivo con tr_fd.
    /// </summary>
    public static partial class Cad {
        /// <summary>
        /// Unità delle coordinate reali di un disegno: millimetri in un'unità.
        /// </summary>
        public enum DimensioniReali {
            Millimetro = 1,
            Centimetro = 10,
            Metro = 1000
        }

        /// <summary>
        /// Rapporto di scala del disegno stampato (1:n).
        /// </summary>
        public enum RapportoScala {
            Un_A_1 = 1,
            Un_A_10 = 10,
            Un_A_20 = 20,
            Un_A_50 = 50,
            Un_A_100 = 100,
            Un_A_200 = 200,
            Un_A_500 = 500,
            Un_A_1000 = 1000
        }

        /// <summary>
        /// Immagine del disegno larga lar pixel.
        /// </summary>
        public static Bitmap ImmagineBitmap(ICadDisegno dis, int lar) {
            return dis.ImmagineBitmap(lar);
        }

        /// <summary>
        /// Lunghezza nel dispositivo della lunghezza l espressa nelle dimensioni di stile dim.
        /// </summary>
        public static double LunghezzaDispositivo(double l, DimensioniStile dim, G2dTrasf tr_rf, G2dTrasf tr_fd) {
            switch (dim) {
                case DimensioniStile.InMetri: return tr_fd.Trasforma(tr_rf.Trasforma(l));
                case DimensioniStile.AssolutoPS: return tr_fd.Trasforma(l * 25.4 / 72.0);
                default: return tr_fd.Trasforma(l);
            }
        }

        /// <summary>
        /// Punto del dispositivo corrispondente al punto reale p.
        /// </summary>
        public static G2dPunto PuntoDispositivo(G2dPunto p, G2dTrasf tr_rf, G2dTrasf tr_fd) {
            return tr_fd.Trasforma(tr_rf.Trasforma(p));
        }

        /// <summary>
        /// Angolo nel dispositivo della direzione reale ang [rad] uscente da p.
        /// </summary>
        public static double AngoloDispositivo(G2dPunto p, double ang, G2dTrasf tr_rf, G2dTrasf tr_fd) {
            G2dPunto a = PuntoDispositivo(p, tr_rf, tr_fd);
            G2dPunto b = PuntoDispositivo(new G2dPunto(p.x + Math.Cos(ang), p.y + Math.Sin(ang)), tr_rf, tr_fd);
            return Math.Atan2(b.y - a.y, b.x - a.x);
        }

        /// <summary>
        /// True se il passaggio dal reale al dispositivo inverte il verso di rotazione.
        /// </summary>
        private static bool Ribalta(G2dTrasf tr_rf, G2dTrasf tr_fd) {
            G2dPunto o = PuntoDispositivo(G2dPunto.Zero, tr_rf, tr_fd);
            G2dPunto x = PuntoDispositivo(new G2dPunto(1, 0), tr_rf, tr_fd);
            G2dPunto y = PuntoDispositivo(new G2dPunto(0, 1), tr_rf, tr_fd);
            return (x.x - o.x) * (y.y - o.y) - (x.y - o.y) * (y.x - o.x) < 0.0;
        }

        private static Color ColoreTratto(Color col, CadStileTratto stt) {
            if (!col.IsEmpty) return col;
            if (stt != null && stt.UsaRiempimento) return stt.Riempimento.Colore;
            return Color.Black;
        }

        private static float SpessoreTratto(CadStileTratto stt, G2dTrasf tr_rf, G2dTrasf tr_fd) {
            if (stt == null) return 1f;
            return (float)LunghezzaDispositivo(stt.Tratto.Spessore, stt.DimensioniStile, tr_rf, tr_fd);
        }

        /// <summary>
        /// Disegna il segmento s.
        /// </summary>
        public static void DisegnaSegmento(WGdiDisegnatore dis, G2dSegmento s, G2dTrasf tr_rf, G2dTrasf tr_fd,
            Color col, CadStileTratto stt, OpzDisegno opzd) {
            if (stt != null && !stt.Visibile) return;
            G2dPunto[] v = { PuntoDispositivo(s.p0, tr_rf, tr_fd), PuntoDispositivo(s.p1, tr_rf, tr_fd) };
            dis.Linea(v, false, ColoreTratto(col, stt), SpessoreTratto(stt, tr_rf, tr_fd), stt == null ? null : stt.Tratto.Tratteggio);
        }

        /// <summary>
        /// Disegna la spezzata dei punti v, chiusa e riempita con il retino sti se chiusa è True.
        /// </summary>
        public static void DisegnaPolilinea(WGdiDisegnatore dis, IList<G2dPunto> v, bool chiusa, G2dTrasf tr_rf, G2dTrasf tr_fd,
            Color col, CadStileTratto stt, CadStileRetino sti, OpzDisegno opzd) {
            G2dPunto[] d = new G2dPunto[v.Count];
            for (int i = 0; i < d.Length; i++) d[i] = PuntoDispositivo(v[i], tr_rf, tr_fd);
            if (chiusa && sti != null && sti.Visibile && sti.UsaRiempimento) dis.Riempimento(d, sti.Riempimento);
            if (stt != null && !stt.Visibile) return;
            dis.Linea(d, chiusa, ColoreTratto(col, stt), SpessoreTratto(stt, tr_rf, tr_fd), stt == null ? null : stt.Tratto.Tratteggio);
        }

        /// <summary>
        /// Disegna il cerchio c, riempito con il retino sti se questo usa il riempimento.
        /// </summary>
        public static void DisegnaCerchio(WGdiDisegnatore dis, G2dCerchio c, G2dTrasf tr_rf, G2dTrasf tr_fd,
            Color col, CadStileTratto stt, CadStileRetino sti, OpzDisegno opzd) {
            G2dPunto cd = PuntoDispositivo(c.Centro, tr_rf, tr_fd);
            double rd = tr_fd.Trasforma(tr_rf.Trasforma(c.Raggio));
            if (sti != null && sti.Visibile && sti.UsaRiempimento) dis.CerchioRiempito(cd, rd, sti.Riempimento);
            if (stt != null && !stt.Visibile) return;
            dis.Cerchio(cd, rd, ColoreTratto(col, stt), SpessoreTratto(stt, tr_rf, tr_fd));
        }

        /// <summary>
        /// Disegna l'arco di centro c e raggio r che parte dall'angolo a0 e spazza l'angolo da
        /// [rad, antiorario se positivo].
        /// </summary>
        public static void DisegnaArco(WGdiDisegnatore dis, G2dPunto c, double r, double a0, double da, G2dTrasf tr_rf, G2dTrasf tr_fd,
            Color col, CadStileTratto stt, OpzDisegno opzd) {
            if (stt != null && !stt.Visibile) return;
            G2dPunto cd = PuntoDispositivo(c, tr_rf, tr_fd);
            double rd = tr_fd.Trasforma(tr_rf.Trasforma(r));
            double a0d = AngoloDispositivo(c, a0, tr_rf, tr_fd);
            double dad = Ribalta(tr_rf, tr_fd) ? -da : da;
            dis.Arco(cd, rd, a0d, dad, ColoreTratto(col, stt), SpessoreTratto(stt, tr_rf, tr_fd));
        }

        /// <summary>
        /// Disegna il testo txt nel punto p, ruotato dell'angolo ang [rad].
        /// </summary>
        public static void DisegnaTesto(WGdiDisegnatore dis, G2dPunto p, string txt, double ang, G2d.Allineamento all,
            G2dTrasf tr_rf, G2dTrasf tr_fd, Color col, CadStileTesto ste, OpzDisegno opzd) {
            if (string.IsNullOrEmpty(txt) || ste == null || !ste.Visibile) return;
            double h = LunghezzaDispositivo(ste.Testo.Altezza, ste.DimensioniStile, tr_rf, tr_fd);
            Color ct = !col.IsEmpty ? col : ste.RiempimentoTesto.Colore;
            Color cb = ste.UsaBordo && ste.RiempimentoBordo.Tipo != CadDatiTinta.TipoRetino.Nessuno ? ste.RiempimentoBordo.Colore : Color.Empty;
            float sb = (float)LunghezzaDispositivo(ste.TrattoBordo.Spessore, ste.DimensioniStile, tr_rf, tr_fd);
            dis.Testo(PuntoDispositivo(p, tr_rf, tr_fd), txt, ste.Testo.NomeFont, h, AngoloDispositivo(p, ang, tr_rf, tr_fd), all, ct,
                ste.UsaSfondo ? ste.RiempimentoSfondo : null, cb, sb);
        }
    }
}
