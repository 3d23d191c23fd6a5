using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Rappresenta un elemento di tipo trave a due nodi.
    /// </summary>
    [Serializable()]
    public sealed class Fs3EleTrave : Fs3Elemento
    {

        #region Enumerazioni

        [Serializable()]
        public enum TipoVincolo
        {
            IncastroIncastro = 0,
            IncastroCerniera = 1,
            CernieraIncastro = 2,
            CernieraCerniera = 3,
        }

        #endregion

        #region Variabili

        private TipoVincolo m_tvy;
        private TipoVincolo m_tvz;
        private double m_E;          // modulo elastico (E)
        private double m_G;          // modulo di taglio (G)
        private double m_Ax;         // area trasversale
        private double m_Jz;         // momento d'inerzia d'area rispetto all'asse Z
        private double m_Jy;         // momento d'inerzia d'area rispetto all'asse Y
        private double m_Jx;         // momento d'inerzia d'area rispetto all'asse X
        private double m_teta;       // angolo di rotazione dell'asse Z locale attorno all'asse X (in senso d'Eulero)
        private List<Fs3CarAstaTrapezio> m_qty;  // forze lineari verticali distribuite all'asse Y variabili linearmente
        private List<Fs3CarAstaTrapezio> m_qtz;  // forze lineari verticali distribuite all'asse Z variabili linearmente
        private List<Fs3CarAstaTrapezio> m_qtx;  // forze lineari verticali distribuite all'asse X variabili linearmente 

        #endregion

        #region Costruttori

        public Fs3EleTrave()
            : this(0d, 0d, 0d, 0d, 0d, 0d)
        {
        }

        public Fs3EleTrave(double model, double modg, double area, double momjz, double momjy, double momjx)
            : this(model, modg, area, momjz, momjy, momjx, string.Empty)
        {
        }

        public Fs3EleTrave(double model, double modg, double area, double momjz, double momjy, double momjx, string n)
            : this(model, modg, area, momjz, momjy, momjx, n, null, null)
        {
        }

        public Fs3EleTrave(double model, double modg, double area, double momjz, double momjy, double momjx, string n, Fs3Nodo n0, Fs3Nodo n1)
            : this(model, modg, area, momjz, momjy, momjx, 0d, n, n0, n1)
        {
        }

        public Fs3EleTrave(double model, double modg, double area, double momjz, double momjy, double momjx, double teta, string n, Fs3Nodo n0, Fs3Nodo n1)
            : base(2, n)
        {
            this.m_tvy = TipoVincolo.IncastroIncastro;
            this.m_tvz = TipoVincolo.IncastroIncastro;
            this.m_E = model;
            this.m_G = modg;
            this.m_Ax = area;
            this.m_Jz = momjz;
            this.m_Jy = momjy;
            this.m_Jx = momjx;
            this.m_teta = teta;
            base[0] = n0;
            base[1] = n1;
            this.m_qty = new List<Fs3CarAstaTrapezio>();
            this.m_qtz = new List<Fs3CarAstaTrapezio>();
            this.m_qtx = new List<Fs3CarAstaTrapezio>();
        }


        /// <summary>
        /// Costruttore di copia
        /// </summary>
        /// <param name="t">Elemento trave da copiare</param>
        /// <remarks>I nodi dell'elemento non vengono copiati, per cui il nuovo elemento non ha nodi di riferimento</remarks>
        public Fs3EleTrave(Fs3EleTrave t)
            : base(t)
        {
            this.m_tvy = t.m_tvy;
            this.m_tvz = t.m_tvz;
            this.m_E = t.m_E;
            this.m_G = t.m_G;
            this.m_Ax = t.m_Ax;
            this.m_Jz = t.m_Jz;
            this.m_Jy = t.m_Jy;
            this.m_Jx = t.m_Jx;
            this.m_teta = t.m_teta;
            // The loads are cloned one by one so the copy and the source do not share load
            // objects; the nodes are not copied and remain unset.
            this.m_qty = new List<Fs3CarAstaTrapezio>(t.m_qty.Count);
            int i;
            for (i = 0; i <= t.m_qty.Count - 1; i++)
            {
                this.m_qty.Add(t.m_qty[i].Clone());
            }
            this.m_qtz = new List<Fs3CarAstaTrapezio>(t.m_qtz.Count);
            for (i = 0; i <= t.m_qtz.Count - 1; i++)
            {
                this.m_qtz.Add(t.m_qtz[i].Clone());
            }
            this.m_qtx = new List<Fs3CarAstaTrapezio>(t.m_qtx.Count);
            for (i = 0; i <= t.m_qtx.Count - 1; i++)
            {
                this.m_qtx.Add(t.m_qtx[i].Clone());
            }
        }
        #endregion

        #region Proprietà

        public TipoVincolo VincoloPianoXY
        {
            get
            {
                return this.m_tvy;
            }
            set
            {
                this.m_tvy = value;
            }
        }

        public TipoVincolo VincoloPianoXZ
        {
            get
            {
                return this.m_tvz;
            }
            set
            {
                this.m_tvz = value;
            }
        }

        public double ModEl
        {
            get
            {
                return this.m_E;
            }
            set
            {
                this.m_E = value;
            }
        }

        public double ModG
        {
            get
            {
                return this.m_G;
            }
            set
            {
                this.m_G = value;
            }
        }

        public double Area
        {
            get
            {
                return m_Ax;
            }
            set
            {
                this.m_Ax = value;
            }
        }

        public double MomJz
        {
            get
            {
                return m_Jz;
            }
            set
            {
                this.m_Jz = value;
            }
        }

        public double MomJy
        {
            get
            {
                return m_Jy;
            }
            set
            {
                this.m_Jy = value;
            }
        }

        public double MomJx
        {
            get
            {
                return m_Jx;
            }
            set
            {
                this.m_Jx = value;
            }
        }

        public double RotTeta
        {
            get
            {
                return m_teta;
            }
            set
            {
                this.m_teta = value;
            }
        }

        [System.Runtime.CompilerServices.IndexerName("CaricoTrapezioPianoXY")]
        public Fs3CarAstaTrapezio this[int ind]
        {
            get
            {
                return this.m_qty[ind];
            }
            set
            {
                this.m_qty[ind] = value;
            }
        }

        public int NumeroCarichiTrapeziPianoXY
        {
            get
            {
                return this.m_qty.Count;
            }
        }

        public Fs3CarAstaTrapezio get_CaricoTrapezioPianoXZ(int ind)
        {
            return this.m_qtz[ind];
        }
        public void set_CaricoTrapezioPianoXZ(int ind, Fs3CarAstaTrapezio value)
        {
            this.m_qtz[ind] = value;
        }

        public int NumeroCarichiTrapeziPianoXZ
        {
            get
            {
                return this.m_qtz.Count;
            }
        }

        public Fs3CarAstaTrapezio get_CaricoTrapezioX(int ind)
        {
            return this.m_qtx[ind];
        }
        public void set_CaricoTrapezioX(int ind, Fs3CarAstaTrapezio value)
        {
            this.m_qtx[ind] = value;
        }

        public int NumeroCarichiTrapeziX
        {
            get
            {
                return this.m_qtx.Count;
            }
        }

        #endregion

        #region Metodi

        /// <summary>
        /// Calcola la lunghezza dell'elemento.
        /// </summary>
        public double Lunghezza()
        {
            // Every geometric method returns zero when a node is missing, so an element that has
            // not been attached to nodes yields zero results instead of an exception.
            if (this.NumeroNodi != 2 || base[0] == null || base[1] == null)
                return 0d;
            else
                return G3d.DistanzaPuntoPunto(base[0].Coordinate, base[1].Coordinate);
        }

        /// <summary>
        /// Restituisce il versore dell'asse X dell'elemento (diretto dal nodo 0 al nodo 1)
        /// </summary>
        public G3dVettore VersoreAsseX()
        {
            if (this.NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G3dVettore.Zero;
            G3dVettore P = new G3dVettore(base[0].Coordinate, base[1].Coordinate);
            P.Versore();
            return P;
        }
        /// <summary>
        /// Restituisce il versore dell'asse Z dell'elemento (funzione dell'angolo di rotazione teta)
        /// </summary>
        /// <param name="vix">Versore asse X</param>
        public G3dVettore VersoreAsseZ(G3dVettore vix)
        {
            if (this.NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G3dVettore.Zero;
            // For a beam parallel to global Z the cross product with Z would vanish, so global X
            // is used as the starting Z direction instead, then rotated by teta about the beam
            // axis.
            if (Math.Abs(vix.u) == 0d && Math.Abs(vix.v) == 0d)
            {
                // Two coincident nodes give a zero axis, and in that case a zero vector is
                // returned rather than a rotated one.
                if (vix.w == 0d)
                    return G3dVettore.Zero;
                G3dVettore a = new G3dVettore(1d, 0d, 0d);
                a.Ruota(this.m_teta * Math.PI / 180d, vix);
                return a;
            }
            // The local Z starts as the cross product of the beam axis with global Z, so it lies
            // horizontal before the rotation; teta is in degrees and is converted to radians.
            G3dVettore b = vix.ProdVett(G3dVettore.VersoreKz);
            b.Ruota(this.m_teta * Math.PI / 180d, vix);
            b.Versore();
            return b;
        }

        /// <summary>
        /// Restituisce il versore dell'asse Y dell'elemento (perpendicolare agli assi Z e X)
        /// </summary>
        /// <param name="vix">Versore asse X</param>
        /// <param name="vkz">Versore asse Z</param>
        public G3dVettore VersoreAsseY(G3dVettore vix, G3dVettore vkz)
        {
            if (this.NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G3dVettore.Zero;
            return vkz.ProdVett(vix);
        }

        /// <summary>
        /// Aggiunge un carico distribuito lineare crescente all'asse Y.
        /// </summary>
        /// <param name="q0">Forza lineare verticale all'estremo sinistro dell'asta</param>
        /// <param name="q1">Forza lineare verticale all'estremo destro dell'asta</param>
        public void AggiungiCaricoTrapezioPianoXY(double q0, double q1)
        {
            this.AggiungiCaricoTrapezioPianoXY(new Fs3CarAstaTrapezio(q0, q1));
        }

        public void AggiungiCaricoTrapezioPianoXY(Fs3CarAstaTrapezio fn)
        {
            this.m_qty.Add(fn);
        }

        /// <summary>
        /// Inserisce un carico distribuito verticale linearmente variabile in posizione voluta della nella lista dei carichi.
        /// </summary>
        /// <param name="q0">Forza lineare verticale all'estremo sinistro dell'asta</param>
        /// <param name="q1">Forza lineare verticale all'estremo destro dell'asta</param>
        /// <param name="ind">Indice in cui inserire il carico nella lista</param>
        public void InserisciCaricoTrapezioPianoXY(double q0, double q1, int ind)
        {
            InserisciCaricoTrapezioPianoXY(new Fs3CarAstaTrapezio(q0, q1), ind);
        }

        public void InserisciCaricoTrapezioPianoXY(Fs3CarAstaTrapezio fn, int ind)
        {
            this.m_qty.Insert(ind, fn);
        }

        /// <summary>
        /// Rimuove l'ultimo carico distribuito verticale linearmente variabile dalla lista dei carichi.
        /// </summary>
        public void RimuoviCaricoTrapezioPianoXY()
        {
            // Calling this on an empty list throws, because RemoveAt receives −1.
            this.m_qty.RemoveAt(this.m_qty.Count - 1);
        }

        /// <summary>
        /// Rimuove un carico distribuito verticale linearmente variabile dalla lista dei carichi.
        /// </summary>
        /// <param name="ind">Indice del carico da rimuovere nella lista dei carichi</param>
        /// <remarks>Non viene eseguita nessuna verifica su ind.</remarks>
        public void EliminaCaricoTrapezioPianoXY(int ind)
        {
            this.m_qty.RemoveAt(ind);
        }

        /// <summary>
        /// Rimuove tutti i carichi distribuiti verticali linearmente variabili dalla lista dei carichi.
        /// </summary>
        public void SvuotaCarichiTrapeziPianoXY()
        {
            this.m_qty.Clear();
        }

        /// <summary>
        /// Aggiunge un carico distribuito lineare crescente all'asse Z.
        /// </summary>
        /// <param name="q0">Forza lineare all'estremo sinistro dell'asta</param>
        /// <param name="q1">Forza lineare all'estremo destro dell'asta</param>
        public void AggiungiCaricoTrapezioPianoXZ(double q0, double q1)
        {
            this.AggiungiCaricoTrapezioPianoXZ(new Fs3CarAstaTrapezio(q0, q1));
        }

        public void AggiungiCaricoTrapezioPianoXZ(Fs3CarAstaTrapezio fn)
        {
            this.m_qtz.Add(fn);
        }

        /// <summary>
        /// Inserisce un carico distribuito verticale linearmente variabile in posizione voluta della nella lista dei carichi.
        /// </summary>
        /// <param name="q0">Forza lineare all'estremo sinistro dell'asta</param>
        /// <param name="q1">Forza lineare all'estremo destro dell'asta</param>
        /// <param name="ind">Indice in cui inserire il carico nella lista</param>
        public void InserisciCaricoTrapezioPianoXZ(double q0, double q1, int ind)
        {
            this.InserisciCaricoTrapezioPianoXZ(new Fs3CarAstaTrapezio(q0, q1), ind);
        }
        public void InserisciCaricoTrapezioPianoXZ(Fs3CarAstaTrapezio fn, int ind)
        {
            this.m_qtz.Insert(ind, fn);
        }

        /// <summary>
        /// Rimuove l'ultimo carico distribuito verticale linearmente variabile dalla lista dei carichi.
        /// </summary>
        public void RimuoviCaricoTrapezioPianoXZ()
        {
            this.m_qtz.RemoveAt(this.m_qtz.Count - 1);
        }

        /// <summary>
        /// Rimuove un carico distribuito verticale linearmente variabile dalla lista dei carichi.
        /// </summary>
        /// <param name="ind">Indice del carico da rimuovere nella lista dei carichi</param>
        /// <remarks>Non viene eseguita nessuna verifica su ind.</remarks>
        public void EliminaCaricoTrapezioPianoXZ(int ind)
        {
            this.m_qtz.RemoveAt(ind);
        }

        /// <summary>
        /// Rimuove tutti i carichi distribuiti verticali linearmente variabili dalla lista dei carichi.
        /// </summary>
        public void SvuotaCarichiTrapeziPianoXZ()
        {
            this.m_qtz.Clear();
        }

        /// <summary>
        /// Aggiunge un carico distribuito lineare crescente lungo l'asse X.
        /// </summary>
        /// <param name="p0">Forza lineare all'estremo sinistro dell'asta</param>
        /// <param name="p1">Forza lineare all'estremo destro dell'asta</param>
        public void AggiungiCaricoTrapezioX(double p0, double p1)
        {
            this.AggiungiCaricoTrapezioX(new Fs3CarAstaTrapezio(p0, p1));
        }

        public void AggiungiCaricoTrapezioX(Fs3CarAstaTrapezio fn)
        {
            this.m_qtx.Add(fn);
        }

        /// <summary>
        /// Inserisce un carico distribuito verticale linearmente variabile in posizione voluta della nella lista dei carichi.
        /// </summary>
        /// <param name="p0">Forza lineare all'estremo sinistro dell'asta</param>
        /// <param name="p1">Forza lineare all'estremo destro dell'asta</param>
        /// <param name="ind">Indice in cui inserire il carico nella lista</param>
        public void InserisciCaricoTrapezioX(double p0, double p1, int ind)
        {
            this.InserisciCaricoTrapezioX(new Fs3CarAstaTrapezio(p0, p1), ind);
        }
        public void InserisciCaricoTrapezioX(Fs3CarAstaTrapezio fn, int ind)
        {
            this.m_qtx.Insert(ind, fn);
        }

        /// <summary>
        /// Rimuove l'ultimo carico distribuito verticale linearmente variabile dalla lista dei carichi.
        /// </summary>
        public void RimuoviCaricoTrapezioX()
        {
            this.m_qtx.RemoveAt(this.m_qtx.Count - 1);
        }

        /// <summary>
        /// Rimuove un carico distribuito verticale linearmente variabile dalla lista dei carichi.
        /// </summary>
        /// <param name="ind">Indice del carico da rimuovere nella lista dei carichi</param>
        /// <remarks>Non viene eseguita nessuna verifica su ind.</remarks>
        public void EliminaCaricoTrapezioX(int ind)
        {
            this.m_qtx.RemoveAt(ind);
        }

        /// <summary>
        /// Rimuove tutti i carichi distribuiti verticali linearmente variabili dalla lista dei carichi.
        /// </summary>
        public void SvuotaCarichiTrapeziX()
        {
            this.m_qtx.Clear();
        }

        /// <summary>
        /// Calcola lo spostamento dei punti intermedi dell'asta.
        /// </summary>
        /// <param name="x">Ascissa lungo l'asse dell'asta</param>
        public G3dVettore Spostamento(double x)
        {
            if (this.NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G3dVettore.Zero;
            double sx0, sy0, sz0, rx0, ry0, rz0, sx1, sy1, sz1, rx1, ry1, rz1;
            SpostamentiLocali(out sx0, out sy0, out sz0, out rx0, out ry0, out rz0, out sx1, out sy1, out sz1, out rx1, out ry1, out rz1);
            double len = Lunghezza(), sx = 0d, sy = 0d, sz = 0d;
            double srx = 0d, sry = 0d;
            // The four Fs3/Sdc helpers receive the summed trapezoid ends, so several loads on one
            // axis act as a single trapezoid from q0 to q1.
            Fs3.RisultanteCarichiTrapezi(this.m_qtx, ref srx, ref sry);
            sx = Sdc.DeformazioneAssialeTrave(len, this.m_Ax, this.m_E, sx0, sx1, srx, sry, x);
            double q0y, q1y;
            q0y = 0d;
            q1y = 0d;
            Fs3.RisultanteCarichiTrapezi(this.m_qty, ref q0y, ref q1y);
            double rz0m, rz1m;
            rz0m = 0d;
            rz1m = 0d;
            // Hinge corrections are added to the node rotations before the elastic line is
            // evaluated, because the node rotation at a hinge is not the rotation of the beam end.
            SpostamentiNotiY(len, q0y, q1y, out rz0m, out rz1m);
            sy = Sdc.LineaElasticaTrave(len, this.m_Jz, this.m_E, rz0 + rz0m, sy0, rz1 + rz1m, sy1, q0y, q1y, x);
            double q0z, q1z;
            q0z = 0d;
            q1z = 0d;
            Fs3.RisultanteCarichiTrapezi(this.m_qtz, ref q0z, ref q1z);
            double ry0m, ry1m;
            ry0m = 0d;
            ry1m = 0d;
            SpostamentiNotiZ(len, q0z, q1z, out ry0m, out ry1m);
            sz = Sdc.LineaElasticaTrave(len, this.m_Jy, this.m_E, ry0 + ry0m, sz0, ry1 + ry1m, sz1, q0z, q1z, x);
            G3dVettore sm = new G3dVettore(sx, sy, sz);
            return sm;
        }

        /// <summary>
        /// Calcola lo sforzo normale e taglianti e i momenti flettenti e torcente all'ascissa X lungo l'asta.
        /// </summary>
        /// <param name="x">Ascissa lungo l'asse dell'asta</param>
        public SdcSestettoSol Sollecitazioni(double x)
        {
            SdcSestettoSol som = new SdcSestettoSol(0d, 0d, 0d, 0d, 0d, 0d);
            if (this.NumeroNodi != 2 || base[0] == null || base[1] == null)
                return som;
            double sx0, sy0, sz0, rx0, ry0, rz0, sx1, sy1, sz1, rx1, ry1, rz1;
            SpostamentiLocali(out sx0, out sy0, out sz0, out rx0, out ry0, out rz0, out sx1, out sy1, out sz1, out rx1, out ry1, out rz1);
            double len = Lunghezza(), q0x, q1x;
            q0x = 0d;
            q1x = 0d;
            Fs3.RisultanteCarichiTrapezi(this.m_qtx, ref q0x, ref q1x);
            som.NorX = Sdc.SforzoNormaleTrave(len, this.m_Ax, this.m_E, sx0, sx1, q0x, q1x, x);
            double q0y, q1y;
            q0y = 0d;
            q1y = 0d;
            Fs3.RisultanteCarichiTrapezi(this.m_qty, ref q0y, ref q1y);
            double rz0m, rz1m;
            rz0m = 0d;
            rz1m = 0d;
            SpostamentiNotiY(len, q0y, q1y, out rz0m, out rz1m);
            som.MomZ = Sdc.MomentoFlettenteTrave(len, this.m_Jz, this.m_E, rz0 + rz0m, sy0, rz1 + rz1m, sy1, q0y, q1y, x);
            som.NorY = Sdc.SforzoDiTaglioTrave(len, this.m_Jz, this.m_E, rz0 + rz0m, sy0, rz1 + rz1m, sy1, q0y, q1y, x);
            double q0z, q1z;
            q0z = 0d;
            q1z = 0d;
            Fs3.RisultanteCarichiTrapezi(this.m_qtz, ref q0z, ref q1z);
            double ry0m, ry1m;
            ry0m = 0d;
            ry1m = 0d;
            SpostamentiNotiZ(len, q0z, q1z, out ry0m, out ry1m);
            som.MomY = Sdc.MomentoFlettenteTrave(len, this.m_Jy, this.m_E, ry0 + ry0m, sz0, ry1 + ry1m, sz1, q0z, q1z, x);
            som.NorZ = Sdc.SforzoDiTaglioTrave(len, this.m_Jy, this.m_E, ry0 + ry0m, sz0, ry1 + ry1m, sz1, q0z, q1z, x);
            double q0, q1;
            q0 = 0d;
            q1 = 0d;
            // q0 and q1 are always zero here, so the torsional result depends only on the end
            // twists rx0 and rx1.
            som.MomX = Sdc.MomentoTorcenteTrave(len, this.m_Jx, this.m_G, rx0, rx1, q0, q1, x);
            return som;
        }

        /// <summary>
        /// Calcola la coordinata di un punto sospeso dall'asta a distanza x dall'estremo iniziale.
        /// </summary>
        /// <param name="x">Distanza dall'estremo iniziale</param>
        /// <remarks>Se x è minore di zero viene restituito il punto iniziale.  Se x è maggiore di
        /// della lunghezza viene restituito il punto finale.</remarks>
        public G3dPunto PuntoSuTrave(double x)
        {
            if (this.NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G3dPunto.Zero;
            double len = this.Lunghezza();
            if (len <= 0d)
                return base[0].Coordinate;
            // Out-of-range x is clamped to the end nodes rather than extrapolated; a zero-length
            // element always returns node 0.
            if (x <= 0d)
                return base[0].Coordinate;
            if (x >= len)
                return base[1].Coordinate;
            G3dVettore D = base[1].Coordinate - base[0].Coordinate;
            G3dPunto P = base[0].Coordinate;
            // Linear interpolation: with len = 4 and x = 1, the point is a quarter of the way from
            // node 0 to node 1.
            P = P + D * (x / len);
            return P;
        }

        /// <summary>
        /// Calcola la coordinata di un punto sospeso dall'asta a distanza x dall'estremo iniziale.
        /// </summary>
        /// <param name="x">Distanza dall'estremo iniziale</param>
        /// <param name="coed">Coefficiente di deformazione</param>
        /// <remarks>Se x è minore di zero viene restituito il punto iniziale.  Se x è maggiore di
        /// della lunghezza viene restituito il punto finale.</remarks>
        public G3dPunto PuntoSuTrave(double x, double coed)
        {
            if (this.NumeroNodi != 2 || base[0] == null || base[1] == null)
                return G3dPunto.Zero;
            G3dPunto P = this.PuntoSuTrave(x);
            G3dVettore VI = this.VersoreAsseX();
            G3dVettore VJ;
            G3dVettore VK = this.VersoreAsseZ(VI);
            VJ = this.VersoreAsseY(VI, VK);
            G3dVettore V = this.Spostamento(x);
            // coed only scales the displacement for display; the undeformed position P is not
            // scaled.
            V = V * coed;
            return P + (VI * V.u + VJ * V.v + VK * V.w);
        }

        /// <summary>
        /// Termini noti dei carichi distribuiti lungo l'asse dell'asta.
        /// </summary>
        /// <param name="lun">Lunghezza dell'asta</param>
        /// <param name="tn1">Termine noto relativo allo spostamento in Y nell'estremo iniziale</param>
        /// <param name="tn5">Termine noto relativo alla rotazione in Z nell'estremo iniziale</param>
        /// <param name="tn7">Termine noto relativo allo spostamento in Y nell'estremo finale</param>
        /// <param name="tn11">Termine noto relativo alla rotazione in Z nell'estremo finale</param>
        private void TerminiNotiCarichiTrapeziXY(out double lun, out double tn1, out double tn5, out double tn7, out double tn11)
        {
            lun = this.Lunghezza();
            tn1 = 0d;
            tn5 = 0d;
            tn7 = 0d;
            tn11 = 0d;
            double q0y, q1y;
            q0y = 0d;
            q1y = 0d;
            Fs3.RisultanteCarichiTrapezi(this.m_qty, ref q0y, ref q1y);
            switch (this.m_tvy)
            {
                case TipoVincolo.IncastroIncastro:
                    Fs2.TerminiNotiCarTraTraveIncInc(q0y, q1y, lun, ref tn1, ref tn5, ref tn7, ref tn11);
                    break;
                case TipoVincolo.IncastroCerniera:
                    Fs2.TerminiNotiCarTraTraveIncCer(q0y, q1y, lun, ref tn1, ref tn5, ref tn7, ref tn11);
                    break;
                case TipoVincolo.CernieraIncastro:
                    Fs2.TerminiNotiCarTraTraveCerInc(q0y, q1y, lun, ref tn1, ref tn5, ref tn7, ref tn11);
                    break;
                default:
                    Fs2.TerminiNotiCarTraTraveCerCer(q0y, q1y, lun, ref tn1, ref tn5, ref tn7, ref tn11);
                    break;
            }
        }

        /// <summary>
        /// Termini noti dei carichi distribuiti lungo l'asse dell'asta.
        /// </summary>
        /// <param name="lun">Lunghezza dell'asta</param>
        /// <param name="tn2">Termine noto relativo allo spostamento in Z nell'estremo iniziale</param>
        /// <param name="tn4">Termine noto relativo alla rotazione in Y nell'estremo iniziale</param>
        /// <param name="tn8">Termine noto relativo allo spostamento in Z nell'estremo finale</param>
        /// <param name="tn10">Termine noto relativo alla rotazione in Y nell'estremo finale</param>
        private void TerminiNotiCarichiTrapeziXZ(out double lun, out double tn2, out double tn4, out double tn8, out double tn10)
        {
            lun = this.Lunghezza();
            tn2 = 0d;
            tn4 = 0d;
            tn8 = 0d;
            tn10 = 0d;
            double q0z, q1z;
            q0z = 0d;
            q1z = 0d;
            Fs3.RisultanteCarichiTrapezi(this.m_qtz, ref q0z, ref q1z);
            switch (this.m_tvz)
            {
                case TipoVincolo.IncastroIncastro:
                    Fs2.TerminiNotiCarTraTraveIncInc(q0z, q1z, lun, ref tn2, ref tn4, ref tn8, ref tn10);
                    break;
                case TipoVincolo.IncastroCerniera:
                    Fs2.TerminiNotiCarTraTraveIncCer(q0z, q1z, lun, ref tn2, ref tn4, ref tn8, ref tn10);
                    break;
                case TipoVincolo.CernieraIncastro:
                    Fs2.TerminiNotiCarTraTraveCerInc(q0z, q1z, lun, ref tn2, ref tn4, ref tn8, ref tn10);
                    break;
                default:
                    Fs2.TerminiNotiCarTraTraveCerCer(q0z, q1z, lun, ref tn2, ref tn4, ref tn8, ref tn10);
                    break;
            }
        }

        /// <summary>
        /// Termini noti dei carichi distribuiti lungo l'asse dell'asta.
        /// </summary>
        /// <param name="lun">Lunghezza dell'asta</param>
        /// <param name="tn0">Termine noto relativo allo spostamento in X nell'estremo iniziale</param>
        /// <param name="tn6">Termine noto relativo allo spostamento in X nell'estremo finale</param>
        private void TerminiNotiCarichiTrapeziX(out double lun, out double tn0, out double tn6)
        {
            double px0, px1;
            px0 = 0d;
            px1 = 0d;
            tn0 = 0d;
            tn6 = 0d;
            Fs3.RisultanteCarichiTrapezi(this.m_qtx, ref px0, ref px1);
            lun = this.Lunghezza();
            // Axial loads always use the fixed–fixed formulas, because the end restraint types
            // only affect bending.
            Fs2.TerminiNotiCarLonTraveIncInc(px0, px1, lun, ref tn0, ref tn6);
        }

        /// <summary>
        /// Crea la matrice di rigidezza dell'asta nel sistema di riferimento dell'asta.
        /// </summary>
        private MatMatrice MatriceLocale()
        {
            double tn0 = 0d, len;
            // Degree-of-freedom order per node is ux, uy, uz, rx, ry, rz; node 0 occupies indices
            // 0 to 5 and node 1 indices 6 to 11.
            var m = new MatMatrice(12, 12);
            len = this.Lunghezza();
            Fs2.TerminiRigidezzaTraveLon(len, this.m_Ax, this.m_E, ref tn0);
            m[0, 0] = tn0;
            m[0, 6] = -tn0;
            m[6, 0] = m[0, 6];
            m[6, 6] = tn0;
            double tn1 = 0d, tn5 = 0d, tn7 = 0d, tn11 = 0d;
            switch (this.m_tvy)
            {
                case TipoVincolo.IncastroIncastro:
                    double tn2 = 0d, tn3 = 0d, tn4 = 0d;
                    // The out parameters are filled in a different order from their names; the
                    // names alone do not tell which term is the translational stiffness and which
                    // are the rotational ones.
                    Fs2.TerminiRigidezzaTraveTraIncInc(len, this.m_Jz, this.m_E, ref tn2, ref tn3, ref tn4, ref tn1);
                    m[1, 1] = tn1;
                    m[1, 5] = tn4;
                    m[1, 7] = -tn1;
                    m[1, 11] = tn4;
                    m[5, 1] = m[1, 5];
                    m[5, 5] = tn3;
                    m[5, 7] = -tn4;
                    m[5, 11] = tn2;
                    m[7, 1] = m[1, 7];
                    m[7, 5] = m[5, 7];
                    m[7, 7] = tn1;
                    m[7, 11] = -tn4;
                    m[11, 1] = m[1, 11];
                    m[11, 5] = m[5, 11];
                    m[11, 7] = m[7, 11];
                    m[11, 11] = tn3;
                    break;
                // With a hinge at the end, every row and column of index 11 (end rotation about Z)
                // is zero, so that rotation carries no bending stiffness from this element.
                case TipoVincolo.IncastroCerniera:
                    Fs2.TerminiRigidezzaTraveTraIncCer(len, this.m_Jz, this.m_E, ref tn5, ref tn11, ref tn7);
                    m[1, 1] = tn7;
                    m[1, 5] = tn11;
                    m[1, 7] = -tn7;
                    m[1, 11] = 0d;
                    m[5, 1] = m[1, 5];
                    m[5, 5] = tn5;
                    m[5, 7] = -tn11;
                    m[5, 11] = 0d;
                    m[7, 1] = m[1, 7];
                    m[7, 5] = m[5, 7];
                    m[7, 7] = tn7;
                    m[7, 11] = 0d;
                    m[11, 1] = m[1, 11];
                    m[11, 5] = m[5, 11];
                    m[11, 7] = m[7, 11];
                    m[11, 11] = 0d;
                    break;
                // CernieraIncastro reuses the IncastroCerniera routine with the outputs
                // rearranged, so that row and column 5 (start rotation about Z) become zero
                // instead of 11.
                case TipoVincolo.CernieraIncastro:
                    Fs2.TerminiRigidezzaTraveTraIncCer(len, this.m_Jz, this.m_E, ref tn11, ref tn7, ref tn1);
                    m[1, 1] = tn1;
                    m[1, 5] = 0d;
                    m[1, 7] = -tn1;
                    m[1, 11] = tn7;
                    m[5, 1] = m[1, 5];
                    m[5, 5] = 0d;
                    m[5, 7] = 0d;
                    m[5, 11] = 0d;
                    m[7, 1] = m[1, 7];
                    m[7, 5] = m[5, 7];
                    m[7, 7] = tn1;
                    m[7, 11] = -tn7;
                    m[11, 1] = m[1, 11];
                    m[11, 5] = m[5, 11];
                    m[11, 7] = m[7, 11];
                    m[11, 11] = tn11;
                    break;
                // With hinges at both ends the XY bending terms are all zero; this element gives
                // no transverse stiffness in that plane, and the translation must be restrained by
                // other elements.
                default:
                    m[1, 1] = 0d;
                    m[1, 5] = 0d;
                    m[1, 7] = 0d;
                    m[1, 11] = 0d;
                    m[5, 1] = m[1, 5];
                    m[5, 5] = 0d;
                    m[5, 7] = 0d;
                    m[5, 11] = 0d;
                    m[7, 1] = m[1, 7];
                    m[7, 5] = m[5, 7];
                    m[7, 7] = 0d;
                    m[7, 11] = 0d;
                    m[11, 1] = m[1, 11];
                    m[11, 5] = m[5, 11];
                    m[11, 7] = m[7, 11];
                    m[11, 11] = 0d;
                    break;
            }
            // The XZ plane uses indices 2, 4, 8 and 10 with Jy; the sign of the off-diagonal terms
            // between translation and rotation mirrors the XY block because of the axis
            // orientation.
            double tn2z = 0d, tn3z = 0d, tn4z = 0d, tn5z = 0d, tn8z = 0d, tn10z = 0d;
            switch (this.m_tvz)
            {
                case TipoVincolo.IncastroIncastro:
                    Fs2.TerminiRigidezzaTraveTraIncInc(len, this.m_Jy, this.m_E, ref tn3z, ref tn4z, ref tn5z, ref tn2z);
                    m[2, 2] = tn2z;
                    m[2, 4] = tn5z;
                    m[2, 8] = -tn2z;
                    m[2, 10] = tn5z;
                    m[4, 2] = m[2, 4];
                    m[4, 4] = tn4z;
                    m[4, 8] = -tn5z;
                    m[4, 10] = tn3z;
                    m[8, 2] = m[2, 8];
                    m[8, 4] = m[4, 8];
                    m[8, 8] = tn2z;
                    m[8, 10] = -tn5z;
                    m[10, 2] = m[2, 10];
                    m[10, 4] = m[4, 10];
                    m[10, 8] = m[8, 10];
                    m[10, 10] = tn4z;
                    break;
                case TipoVincolo.IncastroCerniera:
                    Fs2.TerminiRigidezzaTraveTraIncCer(len, this.m_Jy, this.m_E, ref tn8z, ref tn4z, ref tn2z);
                    m[2, 2] = tn2z;
                    m[2, 4] = tn4z;
                    m[2, 8] = -tn2z;
                    m[2, 10] = 0d;
                    m[4, 2] = m[2, 4];
                    m[4, 4] = tn8z;
                    m[4, 8] = -tn4z;
                    m[4, 10] = 0d;
                    m[8, 2] = m[2, 8];
                    m[8, 4] = m[4, 8];
                    m[8, 8] = tn2z;
                    m[8, 10] = 0d;
                    m[10, 2] = m[2, 10];
                    m[10, 4] = m[4, 10];
                    m[10, 8] = m[8, 10];
                    m[10, 10] = 0d;
                    break;
                case TipoVincolo.CernieraIncastro:
                    Fs2.TerminiRigidezzaTraveTraIncCer(len, this.m_Jy, this.m_E, ref tn5z, ref tn10z, ref tn8z);
                    m[2, 2] = tn8z;
                    m[2, 4] = 0d;
                    m[2, 8] = -tn8z;
                    m[2, 10] = tn10z;
                    m[4, 2] = m[2, 4];
                    m[4, 4] = 0d;
                    m[4, 8] = 0d;
                    m[4, 10] = 0d;
                    m[8, 2] = m[2, 8];
                    m[8, 4] = m[4, 8];
                    m[8, 8] = tn8z;
                    m[8, 10] = -tn10z;
                    m[10, 2] = m[2, 10];
                    m[10, 4] = m[4, 10];
                    m[10, 8] = m[8, 10];
                    m[10, 10] = tn5z;
                    break;
                default:
                    m[2, 2] = 0d;
                    m[2, 4] = 0d;
                    m[2, 8] = 0d;
                    m[2, 10] = 0d;
                    m[4, 2] = m[2, 4];
                    m[4, 4] = 0d;
                    m[4, 8] = 0d;
                    m[4, 10] = 0d;
                    m[8, 2] = m[2, 8];
                    m[8, 4] = m[4, 8];
                    m[8, 8] = 0d;
                    m[8, 10] = 0d;
                    m[10, 2] = m[2, 10];
                    m[10, 4] = m[4, 10];
                    m[10, 8] = m[8, 10];
                    m[10, 10] = 0d;
                    break;
            }
            // tn0 is reused for the torsion term after the axial terms; the axial values are
            // already stored in the matrix, so overwriting it does not affect them.
            Fs3.TerminiRigidezzaTraveTor(len, this.m_Jx, this.m_G, ref tn0);
            m[3, 3] = tn0;
            m[3, 9] = -tn0;
            m[9, 3] = m[3, 9];
            m[9, 9] = tn0;
            return m;
        }

        /// <summary>
        /// Crea la matrice di trasformazione delle coordinate asta dell'elemento.
        /// </summary>
        /// <param name="dalag">True se la matrice deve trasformare vettori da sistema di riferimento locale 
        /// a sistema di riferimento globale, False viceversa</param>
        private MatMatrice MatriceTrasformazione(bool dalag)
        {
            G3dVettore vi = this.VersoreAsseX();
            G3dVettore vj;
            G3dVettore vk = this.VersoreAsseZ(vi);
            vj = this.VersoreAsseY(vi, vk);
            return Fs3.MatriceTrasformazioneAsta(vi, vj, vk, dalag);
        }

        /// <summary>
        /// Restituisce gli spostamenti e le rotazioni dei nodi nel sistema di riferimento locale.
        /// </summary>
        private void SpostamentiLocali(out double sx0, out double sy0, out double sz0, out double rx0, out double ry0, out double rz0,
                                       out double sx1, out double sy1, out double sz1, out double rx1, out double ry1, out double rz1)
        {
            G3dVettore I = this.VersoreAsseX();
            G3dVettore J;
            G3dVettore K = this.VersoreAsseZ(I);
            J = this.VersoreAsseY(I, K);
            // Each local component is the dot product of the global node vector with one local
            // unit vector, which projects global displacements onto the beam axes I, J and K.
            sx0 = I.u * base[0].SpostamentoX + I.v * base[0].SpostamentoY + I.w * base[0].SpostamentoZ;
            sy0 = J.u * base[0].SpostamentoX + J.v * base[0].SpostamentoY + J.w * base[0].SpostamentoZ;
            sz0 = K.u * base[0].SpostamentoX + K.v * base[0].SpostamentoY + K.w * base[0].SpostamentoZ;
            rx0 = I.u * base[0].RotazioneX + I.v * base[0].RotazioneY + I.w * base[0].RotazioneZ;
            ry0 = J.u * base[0].RotazioneX + J.v * base[0].RotazioneY + J.w * base[0].RotazioneZ;
            rz0 = K.u * base[0].RotazioneX + K.v * base[0].RotazioneY + K.w * base[0].RotazioneZ;
            sx1 = I.u * base[1].SpostamentoX + I.v * base[1].SpostamentoY + I.w * base[1].SpostamentoZ;
            sy1 = J.u * base[1].SpostamentoX + J.v * base[1].SpostamentoY + J.w * base[1].SpostamentoZ;
            sz1 = K.u * base[1].SpostamentoX + K.v * base[1].SpostamentoY + K.w * base[1].SpostamentoZ;
            rx1 = I.u * base[1].RotazioneX + I.v * base[1].RotazioneY + I.w * base[1].RotazioneZ;
            ry1 = J.u * base[1].RotazioneX + J.v * base[1].RotazioneY + J.w * base[1].RotazioneZ;
            rz1 = K.u * base[1].RotazioneX + K.v * base[1].RotazioneY + K.w * base[1].RotazioneZ;
        }

        /// <summary>
        /// Calcola gli spostamenti dei nodi iniziale e finale relativi ai carichi che agiscono nel piano X-Y e sono variabili linearmente di valore.
        /// </summary>
        private void SpostamentiNotiY(double lun, double q0y, double q1y, out double rz0, out double rz1)
        {
            rz0 = 0d;
            rz1 = 0d;
            double l3, e3;
            // If the length or E·Jz is zero, the division gives an infinity or NaN; Controlla
            // reports non-positive section data, but this method does not check it itself.
            l3 = lun * lun * lun;
            e3 = this.m_Jz * this.m_E;
            // IncastroIncastro falls through with no case and leaves both corrections at zero,
            // because the restrained rotations are already contained in the node results.
            switch (this.m_tvy)
            {
                case TipoVincolo.IncastroCerniera:
                    // For a hinged end, the element stiffness drops that rotation, so the rotation
                    // caused by the trapezoidal load on the hinged end is added back when
                    // computing the elastic line. For example, with q0y = q1y = q the factor is
                    // 5q/240 = q/48, giving rz1 = −q·L³/(48·E·Jz).
                    rz1 = -l3 * (2d * q0y + 3d * q1y) / (240d * e3);
                    break;
                case TipoVincolo.CernieraIncastro:
                    rz0 = l3 * (3d * q0y + 2d * q1y) / (240d * e3);
                    break;
                case TipoVincolo.CernieraCerniera:
                    // With both ends hinged and a uniform load q, the two terms become 15q/360 =
                    // q/24, giving rotations of ±q·L³/(24·E·Jz) with opposite signs at the two
                    // ends.
                    rz0 = l3 * (8d * q0y + 7d * q1y) / (360d * e3);
                    rz1 = -l3 * (7d * q0y + 8d * q1y) / (360d * e3);
                    break;
            }
        }

        /// <summary>
        /// Calcola gli spostamenti dei nodi iniziale e finale relativi ai carichi che agiscono nel piano X-Z e sono variabili linearmente di valore.
        /// </summary>
        private void SpostamentiNotiZ(double lun, double q0z, double q1z, out double ry0, out double ry1)
        {
            ry0 = 0d;
            ry1 = 0d;
            double l3, e3;
            l3 = lun * lun * lun;
            e3 = this.m_Jy * this.m_E;
            switch (this.m_tvz)
            {
                case TipoVincolo.IncastroCerniera:
                    ry1 = -l3 * (2d * q0z + 3d * q1z) / (240d * e3);
                    break;
                case TipoVincolo.CernieraIncastro:
                    ry0 = l3 * (3d * q0z + 2d * q1z) / (240d * e3);
                    break;
                case TipoVincolo.CernieraCerniera:
                    ry0 = l3 * (8d * q0z + 7d * q1z) / (360d * e3);
                    ry1 = -l3 * (7d * q0z + 8d * q1z) / (360d * e3);
                    break;
            }
        }

        #endregion

        #region Metodi avanzati interni

        protected internal override bool Caricato
        {
            get
            {
                // True se l'elemento è soggetto a carichi
                if (this.m_qty.Count <= 0 && this.m_qtz.Count <= 0 && this.m_qtx.Count <= 0)
                    return false;
                else
                    return true;
            }
        }
        protected internal override void CalcolaRigidezza(MatMatrice m)
        {
            // Matrice di rigidezza dell'elemento
            MatMatrice am;
            MatMatrice k = this.MatriceLocale();
            am = this.MatriceTrasformazione(true);
            // The local matrix is combined with the global-to-local transformation as B·C·Bᵗ, so
            // the result written into m is expressed in global coordinates.
            MatMatrici.MoltiplicaMatriciBCBt(m, am, k, false);
        }

        protected internal override void CalcolaForzeNodali(MatVettore v)
        {
            // Forze nodali dell'elemento equivalenti ai carichi
            v[0] = 0d;
            v[1] = 0d;
            v[2] = 0d;
            v[3] = 0d;
            v[4] = 0d;
            v[5] = 0d;
            v[6] = 0d;
            v[7] = 0d;
            v[8] = 0d;
            v[9] = 0d;
            v[10] = 0d;
            v[11] = 0d;
            // The vector is always zeroed first, so an unloaded element returns twelve zeros
            // rather than leftover values from a shared buffer.
            if (!this.Caricato)
                return;
            double l, tx0, tx6;
            // All three helpers write the same length into l; only the last value is kept, and it
            // is identical to the others.
            this.TerminiNotiCarichiTrapeziX(out l, out tx0, out tx6);
            double ty1, ty5, ty7, ty11;
            this.TerminiNotiCarichiTrapeziXY(out l, out ty1, out ty5, out ty7, out ty11);
            double tz2, tz4, tz8, tz10;
            this.TerminiNotiCarichiTrapeziXZ(out l, out tz2, out tz4, out tz8, out tz10);
            G3dVettore VI = this.VersoreAsseX();
            G3dVettore VJ;
            G3dVettore VK = this.VersoreAsseZ(VI);
            VJ = this.VersoreAsseY(VI, VK);
            // Local end forces are rotated back to global axes by summing along the local unit
            // vectors: the X term feeds axial components, Y feeds XY bending and Z feeds XZ
            // bending.
            v[0] += VI.u * tx0 + VJ.u * ty1 + VK.u * tz2;
            v[1] += VI.v * tx0 + VJ.v * ty1 + VK.v * tz2;
            v[2] += VI.w * tx0 + VJ.w * ty1 + VK.w * tz2;
            // Node rotations take the XZ-plane moment along the local Y axis and the XY-plane
            // moment along the local Z axis; the axial load produces no torque, so there is no X
            // term here.
            v[3] += VJ.u * tz4 + VK.u * ty5;
            v[4] += VJ.v * tz4 + VK.v * ty5;
            v[5] += VJ.w * tz4 + VK.w * ty5;
            v[6] += VI.u * tx6 + VJ.u * ty7 + VK.u * tz8;
            v[7] += VI.v * tx6 + VJ.v * ty7 + VK.v * tz8;
            v[8] += VI.w * tx6 + VJ.w * ty7 + VK.w * tz8;
            v[9] += VJ.u * tz10 + VK.u * ty11;
            v[10] += VJ.v * tz10 + VK.v * ty11;
            v[11] += VJ.w * tz10 + VK.w * ty11;
        }

        public override int Controlla(IErrAscoltatoreEsteso aee)
        {
            // Only the errors added by this call are returned, by taking the difference from the
            // count at entry; earlier errors in the listener are not counted.
            int l = aee.NumeroErrori;
            base.Controlla(aee);
            // NaN and infinity are rejected together with values ≤ 0, because any of them would
            // make the stiffness terms and the divisions by E·J unusable.
            if (double.IsNaN(this.m_E) || double.IsInfinity(this.m_E) || this.m_E <= 0d)
                aee.Errore("Elemento Id \"" + this.Id + "\", Nome \"" + this.Nome + "\", Tipo \"Trave\": modulo elastico negativo o nullo.");
            if (double.IsNaN(this.m_G) || double.IsInfinity(this.m_G) || this.m_G <= 0d)
                aee.Errore("Elemento Id \"" + this.Id + "\", Nome \"" + this.Nome + "\", Tipo \"Trave\": modulo di taglio negativo o nullo.");
            if (double.IsNaN(this.m_Ax) || double.IsInfinity(this.m_Ax) || this.m_Ax <= 0d)
                aee.Errore("Elemento Id \"" + this.Id + "\", Nome \"" + this.Nome + "\", Tipo \"Trave\": area trasversale negativa o nulla.");
            if (double.IsNaN(this.m_Jz) || double.IsInfinity(this.m_Jz) || this.m_Jz <= 0d)
                aee.Errore("Elemento Id \"" + this.Id + "\", Nome \"" + this.Nome + "\", Tipo \"Trave\": momento d'inerzia asse Z negativo o nullo.");
            if (double.IsNaN(this.m_Jy) || double.IsInfinity(this.m_Jy) || this.m_Jy <= 0d)
                aee.Errore("Elemento Id \"" + this.Id + "\", Nome \"" + this.Nome + "\", Tipo \"Trave\": momento d'inerzia asse Y negativo o nullo.");
            if (double.IsNaN(this.m_Jx) || double.IsInfinity(this.m_Jx) || this.m_Jx <= 0d)
                aee.Errore("Elemento Id \"" + this.Id + "\", Nome \"" + this.Nome + "\", Tipo \"Trave\": momento d'inerzia polare negativo o nullo.");
            return aee.NumeroErrori - l;
        }

        public override Fs3Elemento Clone()
        {
            return new Fs3EleTrave(this);
        }

        public override bool Equals(object obj)
        {
            // The base comparison runs first; loads are compared by position, so the same loads in
            // a different order make the two elements unequal.
            if (!base.Equals(obj))
                return false;
            if (obj is Fs3EleTrave == false)
                return false;
            Fs3EleTrave src = (Fs3EleTrave)obj;
            if (this.m_tvy != src.m_tvy)
                return false;
            if (this.m_tvz != src.m_tvz)
                return false;
            if (this.m_E != src.m_E)
                return false;
            if (this.m_G != src.m_G)
                return false;
            if (this.m_Ax != src.m_Ax)
                return false;
            if (this.m_Jz != src.m_Jz)
                return false;
            if (this.m_Jy != src.m_Jy)
                return false;
            if (this.m_Jx != src.m_Jx)
                return false;
            if (this.m_teta != src.m_teta)
                return false;
            if (this.m_qty.Count != src.m_qty.Count)
                return false;
            for (int i = 0; i <= this.m_qty.Count - 1; i++)
            {
                if (!object.Equals(this.m_qty[i], src.m_qty[i]))
                    return false;
            }
            if (this.m_qtz.Count != src.m_qtz.Count)
                return false;
            for (int i = 0; i <= this.m_qtz.Count - 1; i++)
            {
                if (!object.Equals(this.m_qtz[i], src.m_qtz[i]))
                    return false;
            }
            if (this.m_qtx.Count != src.m_qtx.Count)
                return false;
            for (int i = 0; i <= this.m_qtx.Count - 1; i++)
            {
                if (!object.Equals(this.m_qtx[i], src.m_qtx[i]))
                    return false;
            }
            return true;
        }

        public static bool operator ==(Fs3EleTrave a, Fs3EleTrave b)
        {
            // A null left operand equals only a null right operand.
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(Fs3EleTrave a, Fs3EleTrave b)
        {
            return !(a == b);
        }
        public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            wrt.WriteStartElement("Fs3EleTrave", ns_uri);
            // The version string must match the one checked in ConvertiDaXml; changing the written
            // format requires changing both.
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("tipo", ns_uri, this.GetType().FullName);
            wrt.WriteAttributeString("tvy", ns_uri, System.Xml.XmlConvert.ToString((int)this.m_tvy));
            wrt.WriteAttributeString("tvz", ns_uri, System.Xml.XmlConvert.ToString((int)this.m_tvz));
            wrt.WriteAttributeString("E", ns_uri, System.Xml.XmlConvert.ToString(this.m_E));
            wrt.WriteAttributeString("G", ns_uri, System.Xml.XmlConvert.ToString(this.m_G));
            wrt.WriteAttributeString("Ax", ns_uri, System.Xml.XmlConvert.ToString(this.m_Ax));
            wrt.WriteAttributeString("Jz", ns_uri, System.Xml.XmlConvert.ToString(this.m_Jz));
            wrt.WriteAttributeString("Jy", ns_uri, System.Xml.XmlConvert.ToString(this.m_Jy));
            wrt.WriteAttributeString("Jx", ns_uri, System.Xml.XmlConvert.ToString(this.m_Jx));
            wrt.WriteAttributeString("teta", ns_uri, System.Xml.XmlConvert.ToString(this.m_teta));
            // The order of these writes is the order ConvertiDaXml expects: attributes first, then
            // the base content, then the XY, XZ and X load collections.
            base.ConvertiInXml(wrt, ns_uri);
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, this.m_qty);
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, this.m_qtz);
            XmlConv.XmlTCollectionSalva(wrt, ns_uri, this.m_qtx);
            wrt.WriteEndElement();
        }

        public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs3EleTrave")
                throw new ErrXmlConvNomeElementoException("Fs3EleTrave", rdr.LocalName);
            // The reader requires "versione" to be the first attribute and "tipo" the second; a
            // file with these attributes in another order is rejected even if all values are
            // present.
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("Fs3EleTrave", "versione");
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs3EleTrave", rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "tipo")
                throw new ErrXmlConvAttributoMancanteException("Fs3EleTrave", "tipo");
            // Attributes after "tipo" may come in any order; unknown names are ignored and any
            // missing attribute leaves the field as it was before the call.
            while (rdr.MoveToNextAttribute())
            {
                switch (rdr.LocalName)
                {
                    case "tvy":
                        // The integer is cast without a range check, so a value outside 0..3 is
                        // accepted; the switches on the restraint type then treat it like
                        // CernieraCerniera through their default branch.
                        this.m_tvy = (TipoVincolo)(System.Xml.XmlConvert.ToInt32(rdr.Value));
                        break;
                    case "tvz":
                        this.m_tvz = (TipoVincolo)(System.Xml.XmlConvert.ToInt32(rdr.Value));
                        break;
                    case "E":
                        this.m_E = System.Xml.XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "G":
                        this.m_G = System.Xml.XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "Ax":
                        this.m_Ax = System.Xml.XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "Jz":
                        this.m_Jz = System.Xml.XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "Jy":
                        this.m_Jy = System.Xml.XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "Jx":
                        this.m_Jx = System.Xml.XmlConvert.ToDouble(rdr.Value);
                        break;
                    case "teta":
                        this.m_teta = System.Xml.XmlConvert.ToDouble(rdr.Value);
                        break;
                }
            }
            rdr.MoveToElement();
            int dep = rdr.Depth;
            // Depth is captured on the element itself; after the first Read, a depth not greater
            // than it means the element was empty or closed, so the loads and base data are
            // skipped.
            rdr.Read();
            if (rdr.Depth <= dep)
                return;
            // Whitespace, comments and other non-element nodes between the child sections are
            // skipped; reaching the closing depth ends loading early with the remaining lists
            // untouched.
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= dep)
                    return;
            }
            // The base data must be read before the three load lists, in the same order
            // ConvertiInXml writes them: base, then XY, XZ and X loads.
            base.ConvertiDaXml(rdr, ns_uri);
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= dep)
                    return;
            }
            // Each load list is cleared right before it is read, so a list whose element is absent
            // from the XML keeps the values it had before loading.
            this.m_qty.Clear();
            XmlConv.XmlTCollectionLeggi(rdr, ns_uri, this.m_qty);
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= dep)
                    return;
            }
            this.m_qtz.Clear();
            XmlConv.XmlTCollectionLeggi(rdr, ns_uri, this.m_qtz);
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= dep)
                    return;
            }
            this.m_qtx.Clear();
            XmlConv.XmlTCollectionLeggi(rdr, ns_uri, this.m_qtx);
            XmlConv.XmlEsciDaElemento(rdr, dep);
        }
        public static string NomeElementoXml(string ns_prefix)
        {
            if (string.IsNullOrEmpty(ns_prefix))
                return "Fs3EleTrave";
            else
                return ns_prefix + ":Fs3EleTrave";
        }

        #endregion

    }
}
