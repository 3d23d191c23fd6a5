using System;
using System.Xml;

namespace MideVan
{
    /// <summary>
    /// Elemento elastico non lineare di vincolo, tra un nodo e terra.
    /// </summary>
    [Serializable]
    public sealed class Fs3EleMollaNonLin : Fs3EleMollaBase
    {
        #region Dati membro
        /// <summary>
        /// Force-displacement curves, one for each translation and rotation. A null curve makes
        /// that direction linear, using the stiffness held in the base class.
        /// </summary>
        private MatFunLineaSpezzata m_ltx;
        private MatFunLineaSpezzata m_lty;
        private MatFunLineaSpezzata m_ltz;
        private MatFunLineaSpezzata m_lrx;
        private MatFunLineaSpezzata m_lry;
        private MatFunLineaSpezzata m_lrz;
        /// <summary>
        /// Current point on the matching curve during the non-linear iterations. It is non-null
        /// only when its curve is non-null.
        /// </summary>
        private MatFunLineaSpezzata.Posizione m_ptx;
        private MatFunLineaSpezzata.Posizione m_pty;
        private MatFunLineaSpezzata.Posizione m_ptz;
        private MatFunLineaSpezzata.Posizione m_prx;
        private MatFunLineaSpezzata.Posizione m_pry;
        private MatFunLineaSpezzata.Posizione m_prz;
        #endregion
        #region Costruttori
        /// <summary>
        /// Crea un elemento di tipo 'Fs3EleMollaNonLin'.
        /// </summary>
        public Fs3EleMollaNonLin()
            : this(null, 0, null, 0, null, 0, null, 0, null, 0, null, 0)
        { }
        /// <summary>
        /// Crea un elemento di tipo 'Fs3EleMollaNonLin'.
        /// </summary>
        /// <param name="ltx">Legge x-F_x (se null e ktx>0 si suppone legge rigida).</param>
        /// <param name="ktx">Rigidezza in direzione 'X', se 'null' si userà la pendenza al primo tratto di 'ltx' (verificandone il valore).</param>
        /// <param name="lty">Legge x-F_y (se null e kty>0 si suppone legge rigida).</param>
        /// <param name="kty">Rigidezza in direzione 'Y', se 'null' si userà la pendenza al primo tratto di 'lty' (verificandone il valore).</param>
        /// <param name="ltz">Legge x-F_z (se null e ktz>0 si suppone legge rigida).</param>
        /// <param name="ktz">Rigidezza in direzione 'Z', se 'null' si userà la pendenza al primo tratto di 'ltz' (verificandone il valore).</param>
        /// <param name="lrx">Legge 'fi-M_x' (se null e 'krx>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="krx">Rigidezza rotazione in direzione 'x', se 'null' si userà la pendenza al primo tratto di 'lrx' (verificandone il valore).</param>
        /// <param name="lry">Legge 'fi-M_x' (se null e 'kry>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="kry">Rigidezza rotazione in direzione 'y', se 'null' si userà la pendenza al primo tratto di 'lry' (verificandone il valore).</param>
        /// <param name="lrz">Legge 'fi-M_x' (se null e 'krz>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="krz">Rigidezza rotazione in direzione 'z', se 'null' si userà la pendenza al primo tratto di 'lrz' (verificandone il valore).</param>
        internal Fs3EleMollaNonLin(MatFunLineaSpezzata ltx, double ktx, MatFunLineaSpezzata lty, double kty,
            MatFunLineaSpezzata ltz, double ktz, MatFunLineaSpezzata lrx, double krx,
            MatFunLineaSpezzata lry, double kry, MatFunLineaSpezzata lrz, double krz)
            : this(ltx, ktx, lty, kty, ltz, ktz, lrx, krx, lry, kry, lrz, krz, string.Empty)
        { }
        /// <summary>
        /// Crea un elemento di tipo 'Fs3EleMollaNonLin'.
        /// </summary>
        /// <param name="ltx">Legge x-F_x (se null e ktx>0 si suppone legge rigida).</param>
        /// <param name="ktx">Rigidezza in direzione 'X', se 'null' si userà la pendenza al primo tratto di 'ltx' (verificandone il valore).</param>
        /// <param name="lty">Legge x-F_y (se null e kty>0 si suppone legge rigida).</param>
        /// <param name="kty">Rigidezza in direzione 'Y', se 'null' si userà la pendenza al primo tratto di 'lty' (verificandone il valore).</param>
        /// <param name="ltz">Legge x-F_z (se null e ktz>0 si suppone legge rigida).</param>
        /// <param name="ktz">Rigidezza in direzione 'Z', se 'null' si userà la pendenza al primo tratto di 'ltz' (verificandone il valore).</param>
        /// <param name="lrx">Legge 'fi-M_x' (se null e 'krx>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="krx">Rigidezza rotazione in direzione 'x', se 'null' si userà la pendenza al primo tratto di 'lrx' (verificandone il valore).</param>
        /// <param name="lry">Legge 'fi-M_x' (se null e 'kry>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="kry">Rigidezza rotazione in direzione 'y', se 'null' si userà la pendenza al primo tratto di 'lry' (verificandone il valore).</param>
        /// <param name="lrz">Legge 'fi-M_x' (se null e 'krz>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="krz">Rigidezza rotazione in direzione 'z', se 'null' si userà la pendenza al primo tratto di 'lrz' (verificandone il valore).</param>
        /// <param name="n">Nome (o 'string.Empty').</param>
        internal Fs3EleMollaNonLin(MatFunLineaSpezzata ltx, double ktx, MatFunLineaSpezzata lty, double kty,
            MatFunLineaSpezzata ltz, double ktz, MatFunLineaSpezzata lrx, double krx, 
            MatFunLineaSpezzata lry, double kry, MatFunLineaSpezzata lrz, double krz,
            string n)
            : this(ltx, ktx, lty, kty, ltz, ktz, lrx, krx, lry, kry, lrz, krz, n, null)
        { }
        /// <summary>
        /// Crea un elemento di tipo 'Fs3EleMollaNonLin'.
        /// </summary>
        /// <param name="ltx">Legge x-F_x (se null e ktx>0 si suppone legge rigida).</param>
        /// <param name="ktx">Rigidezza in direzione 'X', se 'null' si userà la pendenza al primo tratto di 'ltx' (verificandone il valore).</param>
        /// <param name="lty">Legge x-F_y (se null e kty>0 si suppone legge rigida).</param>
        /// <param name="kty">Rigidezza in direzione 'Y', se 'null' si userà la pendenza al primo tratto di 'lty' (verificandone il valore).</param>
        /// <param name="ltz">Legge x-F_z (se null e ktz>0 si suppone legge rigida).</param>
        /// <param name="ktz">Rigidezza in direzione 'Z', se 'null' si userà la pendenza al primo tratto di 'ltz' (verificandone il valore).</param>
        /// <param name="lrx">Legge 'fi-M_x' (se null e 'krx>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="krx">Rigidezza rotazione in direzione 'x', se 'null' si userà la pendenza al primo tratto di 'lrx' (verificandone il valore).</param>
        /// <param name="lry">Legge 'fi-M_x' (se null e 'kry>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="kry">Rigidezza rotazione in direzione 'y', se 'null' si userà la pendenza al primo tratto di 'lry' (verificandone il valore).</param>
        /// <param name="lrz">Legge 'fi-M_x' (se null e 'krz>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).</param>
        /// <param name="krz">Rigidezza rotazione in direzione 'z', se 'null' si userà la pendenza al primo tratto di 'lrz' (verificandone il valore).</param>
        /// <param name="n">Nome (o 'string.Empty').</param>
        /// <param name="nod">Nodo al quale agganciarsi (nella stuttura lo deve avere gia)</param>
        internal Fs3EleMollaNonLin(MatFunLineaSpezzata ltx, double ktx, MatFunLineaSpezzata lty, double kty,
            MatFunLineaSpezzata ltz, double ktz, MatFunLineaSpezzata lrx, double krx, MatFunLineaSpezzata lry, double kry,
            MatFunLineaSpezzata lrz, double krz,
            string n, Fs3Nodo nod)
            : base(ktx, kty, ktz, krx, kry, krz, n, nod)
        {
            this.m_ltx = ltx;
            this.m_lty = lty;
            this.m_ltz = ltz;
            this.m_lrx = lrx;
            this.m_lry = lry;
            this.m_lrz = lrz;
            // A stiffness that is zero or negative is replaced by the largest slope that
            // CalcolaDySuDxMinMax finds on the curve, so the trial force k*(s-d) has a usable
            // tangent. The smallest slope, dmin, is ignored.
            if (m_ktx <= 0 && m_ltx != null)
            {
                double dmin = 0, dmax = 0;
                m_ltx.CalcolaDySuDxMinMax(ref dmin, ref dmax);
                m_ktx = dmax;
            }
            if (m_kty <= 0 && m_lty != null)
            {
                double dmin = 0, dmax = 0;
                m_lty.CalcolaDySuDxMinMax(ref dmin, ref dmax);
                m_kty = dmax;
            }
            if (m_ktz <= 0 && m_ltz != null)
            {
                double dmin = 0, dmax = 0;
                m_ltz.CalcolaDySuDxMinMax(ref dmin, ref dmax);
                m_ktz = dmax;
            }
            if (m_krx <= 0 && m_lrx != null)
            {
                double dmin = 0, dmax = 0;
                m_lrx.CalcolaDySuDxMinMax(ref dmin, ref dmax);
                m_krx = dmax;
            }
            if (m_kry <= 0 && m_lry != null)
            {
                double dmin = 0, dmax = 0;
                m_lry.CalcolaDySuDxMinMax(ref dmin, ref dmax);
                m_kry = dmax;
            }
            if (m_krz <= 0 && m_lrz != null)
            {
                double dmin = 0, dmax = 0;
                m_lrz.CalcolaDySuDxMinMax(ref dmin, ref dmax);
                m_krz = dmax;
            }
            RigeneraPosizioni();
        }
        /// <summary>
        /// Crea una copia dell'elemento 'm'.
        /// </summary>
        /// <param name="m">Elemento da copiare.</param>
        public Fs3EleMollaNonLin(Fs3EleMollaNonLin m)
            : base(m)
        {
            // All twelve fields are cleared first, so any field whose source is null stays null in
            // the copy.
            this.m_ltx = null;
            this.m_lty = null;
            this.m_ltz = null;
            this.m_lrx = null;
            this.m_lry = null;
            this.m_lrz = null;
            this.m_ptx = null;
            this.m_pty = null;
            this.m_ptz = null;
            this.m_prx = null;
            this.m_pry = null;
            this.m_prz = null;
            if (m.m_ltx != null)
                this.m_ltx = m.m_ltx.Clone();
            if (m.m_lty != null)
                this.m_lty = m.m_lty.Clone();
            if (m.m_ltz != null)
                this.m_ltz = m.m_ltz.Clone();
            if (m.m_lrx != null)
                this.m_lrx = m.m_lrx.Clone();
            if (m.m_lry != null)
                this.m_lry = m.m_lry.Clone();
            if (m.m_lrz != null)
                this.m_lrz = m.m_lrz.Clone();
            if (m.m_ptx != null)
                this.m_ptx = m.m_ptx.Clone();
            if (m.m_pty != null)
                this.m_pty = m.m_pty.Clone();
            if (m.m_ptz != null)
                this.m_ptz = m.m_ptz.Clone();
            if (m.m_prx != null)
                this.m_prx = m.m_prx.Clone();
            if (m.m_pry != null)
                this.m_pry = m.m_pry.Clone();
            if (m.m_prz != null)
                this.m_prz = m.m_prz.Clone();
        }
        #endregion
        #region Interfacce pubbliche (Clone, e uguaglianza con operatori)
        public override Fs3Elemento Clone()
        {
            return new Fs3EleMollaNonLin(this);
        }
        /// <summary>
        /// The base comparison runs first. Curves and positions are then compared by value through
        /// object.Equals, which treats two nulls as equal. Two elements whose curves are equal but
        /// whose positions differ are therefore not equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (!base.Equals(obj))
                return false;
            if (obj == null)
                return false;
            if (!(obj is Fs3EleMollaNonLin))
                return false;
            // The cast is safe here because of the type test just above it.
            Fs3EleMollaNonLin o = (Fs3EleMollaNonLin)obj;
            if (!object.Equals(this.m_ltx, o.m_ltx))
                return false;
            if (!object.Equals(this.m_lty, o.m_lty))
                return false;
            if (!object.Equals(this.m_ltz, o.m_ltz))
                return false;
            if (!object.Equals(this.m_lrx, o.m_lrx))
                return false;
            if (!object.Equals(this.m_lry, o.m_lry))
                return false;
            if (!object.Equals(this.m_lrz, o.m_lrz))
                return false;
            if (!object.Equals(this.m_ptx, o.m_ptx))
                return false;
            if (!object.Equals(this.m_pty, o.m_pty))
                return false;
            if (!object.Equals(this.m_ptz, o.m_ptz))
                return false;
            if (!object.Equals(this.m_prx, o.m_prx))
                return false;
            if (!object.Equals(this.m_pry, o.m_pry))
                return false;
            if (!object.Equals(this.m_prz, o.m_prz))
                return false;
            return true;
        }
        public static bool operator ==(Fs3EleMollaNonLin a, Fs3EleMollaNonLin b)
        {
            if (object.ReferenceEquals(a, null))
                return object.ReferenceEquals(b, null);
            return a.Equals(b);
        }
        public static bool operator !=(Fs3EleMollaNonLin a, Fs3EleMollaNonLin b)
        {
            return !(a == b);
        }
        #endregion
        #region Proprietà pubbliche (locali)
        /// <summary>
        /// Legge x-F_x (se null e ktx>0 si suppone legge rigida).
        /// </summary>
        public MatFunLineaSpezzata LeggeKtX
        {
            get
            {
                return this.m_ltx;
            }
            set
            {
                // Setting the curve to null also drops its position. This keeps the rule that a
                // position only exists together with its curve.
                if (value == null)
                {
                    this.m_ltx = null;
                    this.m_ptx = null;
                    return;
                }
                // A new curve starts from its position at abscissa 0. Any state from the previous
                // curve is discarded.
                this.m_ltx = value;
                RigeneraPosizioneKtX();
            }
        }
        /// <summary>
        /// Rigidezza in direzione 'X', se 'null' si userà la pendenza al primo tratto di 'ltx' (verificandone il valore).
        /// </summary>
        public double RigidezzaKtX
        {
            // Changing the stiffness does not touch the curve or its position. A value of 0 or
            // less disables the X update in NonLineareAggiorna and makes Controlla report an error
            // when a curve is set.
            get
            {
                return this.m_ktx;
            }
            set
            {
                this.m_ktx = value;
            }
        }
        /// <summary>
        /// Legge x-F_y (se null e kty>0 si suppone legge rigida).
        /// </summary>
        public MatFunLineaSpezzata LeggeKtY
        {
            get
            {
                return this.m_lty;
            }
            set
            {
                if (value == null)
                {
                    this.m_lty = null;
                    this.m_pty = null;
                    return;
                }
                this.m_lty = value;
                RigeneraPosizioneKtY();
            }
        }
        /// <summary>
        /// Rigidezza in direzione 'Y', se 'null' si userà la pendenza al primo tratto di 'lty' (verificandone il valore).
        /// </summary>
        public double RigidezzaKtY
        {
            get
            {
                return this.m_kty;
            }
            set
            {
                this.m_kty = value;
            }
        }
        /// <summary>
        /// Legge x-F_z (se null e ktz>0 si suppone legge rigida).
        /// </summary>
        public MatFunLineaSpezzata LeggeKtZ
        {
            get
            {
                return this.m_ltz;
            }
            set
            {
                if (value == null)
                {
                    this.m_ltz = null;
                    this.m_ptz = null;
                    return;
                }
                this.m_ltz = value;
                RigeneraPosizioneKtZ();
            }
        }
        /// <summary>
        /// Rigidezza in direzione 'Z', se 'null' si userà la pendenza al primo tratto di 'ltz' (verificandone il valore).
        /// </summary>
        public double RigidezzaKtZ
        {
            get
            {
                return this.m_ktz;
            }
            set
            {
                this.m_ktz = value;
            }
        }
        /// <summary>
        /// Legge 'fi-M_x' (se null e 'krx>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).
        /// </summary>
        public MatFunLineaSpezzata LeggeKrX
        {
            get
            {
                return this.m_lrx;
            }
            set
            {
                if (value == null)
                {
                    this.m_lrx = null;
                    this.m_prx = null;
                    return;
                }
                this.m_lrx = value;
                RigeneraPosizioneKrX();
            }
        }
        /// <summary>
        /// Rigidezza rotazione in direzione 'x', se 'null' si userà la pendenza al primo tratto di 'lrx' (verificandone il valore).
        /// </summary>
        public double RigidezzaKrX
        {
            get
            {
                return this.m_krx;
            }
            set
            {
                this.m_krx = value;
            }
        }
        /// <summary>
        /// Legge 'fi-M_x' (se null e 'kry>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).
        /// </summary>
        public MatFunLineaSpezzata LeggeKrY
        {
            get
            {
                return this.m_lry;
            }
            set
            {
                if (value == null)
                {
                    this.m_lry = null;
                    this.m_pry = null;
                    return;
                }
                this.m_lry = value;
                RigeneraPosizioneKrY();
            }
        }
        /// <summary>
        /// Rigidezza rotazione in direzione 'y', se 'null' si userà la pendenza al primo tratto di 'lry' (verificandone il valore).
        /// </summary>
        public double RigidezzaKrY
        {
            get
            {
                return this.m_kry;
            }
            set
            {
                this.m_kry = value;
            }
        }
        /// <summary>
        /// Legge 'fi-M_x' (se null e 'krz>0' si userà intendendo il momento diviso il taglio pari all'area d'influenza dell'asta tra i 2 nodi all'inizio e alla fine).
        /// </summary>
        public MatFunLineaSpezzata LeggeKrZ
        {
            get
            {
                return this.m_lrz;
            }
            set
            {
                if (value == null)
                {
                    this.m_lrz = null;
                    this.m_prz = null;
                    return;
                }
                this.m_lrz = value;
                RigeneraPosizioneKrZ();
            }
        }
        /// <summary>
        /// Rigidezza rotazione in direzione 'z', se 'null' si userà la pendenza al primo tratto di 'lrz' (verificandone il valore).
        /// </summary>
        public double RigidezzaKrZ
        {
            get
            {
                return this.m_krz;
            }
            set
            {
                this.m_krz = value;
            }
        }
        /// <summary>
        /// Legge sostitutiva di 'm_dtx', se c'è non c'è il nodo (-1), altrimenti se è <= 0 significa
        /// che la molla non è impazzata per quella direzione di spostamento.
        /// </summary>
        public double SpostImpDtX
        {
            get
            {
                return m_dtx;
            }
        }
        /// <summary>
        /// Legge sostitutiva di 'm_dty', se c'è non c'è il nodo (-1), altrimenti se è <= 0 significa
        /// che la molla non è impazzata per quella direzione di spostamento.
        /// </summary>
        public double SpostImpDtY
        {
            get
            {
                return m_dty;
            }
        }
        /// <summary>
        /// Legge sostitutiva di 'm_dtz', se c'è non c'è il nodo (-1), altrimenti se è <= 0 significa
        /// che la molla non è impazzata per quella direzione di spostamento.
        /// </summary>
        public double SpostImpDtZ
        {
            get
            {
                return m_dtz;
            }
        }
        /// <summary>
        /// Legge sostitutiva di 'm_drx', se c'è non c'è il nodo (-1), altrimenti se è <= 0 significa
        /// che la molla non è impazzata per quella direzione di rotazione.
        /// </summary>
        public double SpostImpDrX
        {
            get
            {
                return m_drx;
            }
        }
        /// <summary>
        /// Legge sostitutiva di 'm_dry', se c'è non c'è il nodo (-1), altrimenti se è <= 0 significa
        /// che la molla non è impazzata per quella direzione di rotazione.
        /// </summary>
        public double SpostImpDrY
        {
            get
            {
                return m_dry;
            }
        }
        /// <summary>
        /// Legge sostitutiva di 'm_drz', se c'è non c'è il nodo (-1), altrimenti se è <= 0 significa
        /// che la molla non è impazzata per quella direzione di rotazione.
        /// </summary>
        public double SpostImpDrZ
        {
            get
            {
                return m_drz;
            }
        }
        /// <summary>
        /// Restituisce lo spostamento relativo totale in direzione 'x' (uguale allo spostamento del nodo).
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostTotDtX()
        {
            // If the element does not have exactly one node, or that node is null, the result is 0
            // and not an exception.
            if (NumeroNodi != 1 || this[0] == null)
                return 0;
            return this[0].SpostamentoX;
        }
        /// <summary>
        /// Restituisce lo spostamento relativo elastico in direzione 'x' (spostamento del nodo meno
        /// quello "impazzato").
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostElaDtX()
        {
            // The elastic part is the total displacement minus the plastic offset. Example: 0.03 -
            // 0.01 = 0.02. When there is no node the total is 0, so the result is minus the
            // offset.
            return (SpostTotDtX() - SpostImpDtX);
        }
        /// <summary>
        /// Restituisce lo spostamento relativo totale in direzione 'y' (uguale allo spostamento del nodo).
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostTotDtY()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return 0;
            return this[0].SpostamentoY;
        }
        /// <summary>
        /// Restituisce lo spostamento relativo elastico in direzione 'y' (spostamento del nodo meno
        /// quello "impazzato").
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostElaDtY()
        {
            return (SpostTotDtY() - SpostImpDtY);
        }
        /// <summary>
        /// Restituisce lo spostamento relativo totale in direzione 'z' (uguale allo spostamento del nodo).
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostTotDtZ()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return 0;
            return this[0].SpostamentoZ;
        }
        /// <summary>
        /// Restituisce lo spostamento relativo elastico in direzione 'z' (spostamento del nodo meno
        /// quello "impazzato").
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostElaDtZ()
        {
            return (SpostTotDtZ() - SpostImpDtZ);
        }
        /// <summary>
        /// Restituisce lo spostamento relativo totale in direzione 'x' (uguale allo spostamento del nodo).
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostTotDrX()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return 0;
            return this[0].RotazioneX;
        }
        /// <summary>
        /// Restituisce lo spostamento relativo elastico in direzione 'x' (spostamento del nodo meno
        /// quello "impazzato").
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostElaDrX()
        {
            return (SpostTotDrX() - SpostImpDrX);
        }
        /// <summary>
        /// Restituisce lo spostamento relativo totale in direzione 'y' (uguale allo spostamento del nodo).
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostTotDrY()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return 0;
            return this[0].RotazioneY;
        }
        /// <summary>
        /// Restituisce lo spostamento relativo elastico in direzione 'y' (spostamento del nodo meno
        /// quello "impazzato").
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostElaDrY()
        {
            return (SpostTotDrY() - SpostImpDrY);
        }
        /// <summary>
        /// Restituisce lo spostamento relativo totale in direzione 'z' (uguale allo spostamento del nodo).
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostTotDrZ()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return 0;
            return this[0].RotazioneZ;
        }
        /// <summary>
        /// Restituisce lo spostamento relativo elastico in direzione 'z' (spostamento del nodo meno
        /// quello "impazzato").
        /// </summary>
        /// <returns>Spostamento, oppure 0.</returns>
        public double SpostElaDrZ()
        {
            return (SpostTotDrZ() - SpostImpDrZ);
        }
        /// <summary>
        /// Restituisce la posizione di KtX verificata (se 'ltx' è specificato).
        /// </summary>
        /// <returns>Punto con (x_spost,F).</returns>
        public G2dPunto PosizioneKtX()
        {
            // If the element does not have exactly one node, or that node is null, there is no
            // displacement to report, so the origin is returned.
            if (NumeroNodi != 1 || this[0] == null)
                return G2dPunto.Zero;
            // Without a curve the linear law is used with the plastic offset m_dtx. The offset
            // stays 0 unless the non-linear update has moved it.
            if (m_ptx == null)
            {
                double stx = this[0].SpostamentoX;
                if (m_ktx > 0)
                    return new G2dPunto(stx, m_ktx * (stx - m_dtx));
                return new G2dPunto(stx, 0);
            }
            // The stored position is returned only when the stiffness is positive, the same
            // condition under which NonLineareAggiorna keeps it current.
            if (m_ktx > 0)
            {
                return new G2dPunto(m_ptx.X, m_ptx.Y);
            }
            double stx2 = this[0].SpostamentoX;
            return new G2dPunto(stx2 , 0);
        }
        /// <summary>
        /// Restituisce la posizione di KtY verificata (se 'lty' è specificato).
        /// </summary>
        /// <returns>Punto con (y_spost,F).</returns>
        public G2dPunto PosizioneKtY()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return G2dPunto.Zero;
            if (m_pty == null)
            {
                double sty = this[0].SpostamentoY;
                if (m_kty > 0)
                    return new G2dPunto(sty, m_kty * (sty - m_dty));
                return new G2dPunto(sty, 0);
            }
            if (m_kty > 0)
            {
                return new G2dPunto(m_pty.X, m_pty.Y);
            }
            double stx2 = this[0].SpostamentoY;
            return new G2dPunto(stx2, 0);
        }
        /// <summary>
        /// Restituisce la posizione di KtZ verificata (se 'ltz' è specificato).
        /// </summary>
        /// <returns>Punto con (z_spost,F).</returns>
        public G2dPunto PosizioneKtZ()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return G2dPunto.Zero;
            if (m_ptz == null)
            {
                double stz = this[0].SpostamentoZ;
                if (m_ktz > 0)
                    return new G2dPunto(stz, m_ktz * (stz - m_dtz));
                return new G2dPunto(stz, 0);
            }
            if (m_ktz > 0)
            {
                return new G2dPunto(m_ptz.X, m_ptz.Y);
            }
            double stx2 = this[0].SpostamentoZ;
            return new G2dPunto(stx2, 0);
        }
        /// <summary>
        /// Restituisce la posizione di KrX verificata (se 'lrx' è specificato).
        /// </summary>
        /// <returns>Punto con (x_spost,F).</returns>
        public G2dPunto PosizioneKrX()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return G2dPunto.Zero;
            if (m_prx == null)
            {
                double srx = this[0].RotazioneX;
                if (m_krx > 0)
                    return new G2dPunto(srx, m_krx * (srx - m_drx));
                return new G2dPunto(srx, 0);
            }
            if (m_krx > 0)
            {
                return new G2dPunto(m_prx.X, m_prx.Y);
            }
            double stx2 = this[0].RotazioneX;
            return new G2dPunto(stx2, 0);
        }
        /// <summary>
        /// Restituisce la posizione di KrY verificata (se 'lry' è specificato).
        /// </summary>
        /// <returns>Punto con (x_spost,F).</returns>
        public G2dPunto PosizioneKrY()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return G2dPunto.Zero;
            if (m_pry == null)
            {
                double sry = this[0].RotazioneY;
                if (m_kry > 0)
                    return new G2dPunto(sry, m_kry * (sry - m_dry));
                return new G2dPunto(sry, 0);
            }
            if (m_kry > 0)
            {
                return new G2dPunto(m_pry.X, m_pry.Y);
            }
            double stx2 = this[0].RotazioneY;
            return new G2dPunto(stx2, 0);
        }
        /// <summary>
        /// Restituisce la posizione di KrZ verificata (se 'lrz' è specificato).
        /// </summary>
        /// <returns>Punto con (x_spost,F).</returns>
        public G2dPunto PosizioneKrZ()
        {
            if (NumeroNodi != 1 || this[0] == null)
                return G2dPunto.Zero;
            if (m_prz == null)
            {
                double srz = this[0].RotazioneZ;
                if (m_krz > 0)
                    return new G2dPunto(srz, m_krz * (srz - m_drz));
                return new G2dPunto(srz, 0);
            }
            if (m_krz > 0)
            {
                return new G2dPunto(m_prz.X, m_prz.Y);
            }
            double stx2 = this[0].RotazioneZ;
            return new G2dPunto(stx2, 0);
        }
        #endregion
        #region Proprietà e metodi pubblici (calcolo non lineare)
        /// <summary>
        /// Rebuilds the X position at abscissa 0, which is the undeformed state.
        /// </summary>
        private void RigeneraPosizioneKtX()
        {
            RigeneraPosizioneKtX(0);
        }
        /// <summary>
        /// The old position is cleared first, so a null curve leaves a null position and not an
        /// outdated one.
        /// </summary>
        private void RigeneraPosizioneKtX(double stx)
        {
            this.m_ptx = null;
            if (this.m_ltx != null)
                this.m_ptx = this.m_ltx.PosizioneDaX(stx);
        }
        private void RigeneraPosizioneKtY()
        {
            RigeneraPosizioneKtY(0);
        }
        private void RigeneraPosizioneKtY(double sty)
        {
            this.m_pty = null;
            if (this.m_lty != null)
                this.m_pty = this.m_lty.PosizioneDaX(sty);
        }
        private void RigeneraPosizioneKtZ()
        {
            RigeneraPosizioneKtZ(0);
        }
        private void RigeneraPosizioneKtZ(double stz)
        {
            this.m_ptz = null;
            if (this.m_ltz != null)
                this.m_ptz = this.m_ltz.PosizioneDaX(stz);
        }
        private void RigeneraPosizioneKrX()
        {
            RigeneraPosizioneKrX(0);
        }
        private void RigeneraPosizioneKrX(double srx)
        {
            this.m_prx = null;
            if (this.m_lrx != null)
                this.m_prx = this.m_lrx.PosizioneDaX(srx);
        }
        private void RigeneraPosizioneKrY()
        {
            RigeneraPosizioneKrY(0);
        }
        private void RigeneraPosizioneKrY(double sry)
        {
            this.m_pry = null;
            if (this.m_lry != null)
                this.m_pry = this.m_lry.PosizioneDaX(sry);
        }
        private void RigeneraPosizioneKrZ()
        {
            RigeneraPosizioneKrZ(0);
        }
        private void RigeneraPosizioneKrZ(double srz)
        {
            this.m_prz = null;
            if (this.m_lrz != null)
                this.m_prz = this.m_lrz.PosizioneDaX(srz);
        }
        private void RigeneraPosizioni()
        {
            RigeneraPosizioni(0, 0, 0, 0, 0, 0);
        }
        /// <summary>
        /// Rebuilds each cached curve position from its curve at the given abscissa. A direction
        /// without a curve gets a null position, so a position never exists without its curve.
        /// </summary>
        private void RigeneraPosizioni(double stx, double sty, double stz, double srx, double sry, double srz)
        {
            this.m_ptx = null;
            if (this.m_ltx != null)
                this.m_ptx = this.m_ltx.PosizioneDaX(stx);
            this.m_pty = null;
            if (this.m_lty != null)
                this.m_pty = this.m_lty.PosizioneDaX(sty);
            this.m_ptz = null;
            if (this.m_ltz != null)
                this.m_ptz = this.m_ltz.PosizioneDaX(stz);
            this.m_prx = null;
            if (this.m_lrx != null)
                this.m_prx = this.m_lrx.PosizioneDaX(srx);
            this.m_pry = null;
            if (this.m_lry != null)
                this.m_pry = this.m_lry.PosizioneDaX(sry);
            this.m_prz = null;
            if (this.m_lrz != null)
                this.m_prz = this.m_lrz.PosizioneDaX(srz);
        }
        /// <summary>
        /// The element counts as non-linear as soon as any one of the six curves is set. A
        /// stiffness alone keeps it linear.
        /// </summary>
        protected internal override bool NonLineare
        {
            get
            {
                return (m_ltx != null || m_lty != null || m_ltz != null || m_lrx != null || m_lry != null || m_lrz != null);
            }
        }
        /// <summary>
        /// Called at the start of a non-linear analysis. It resets every plastic offset to 0 and
        /// puts every curve position back at abscissa 0, so a new analysis does not start from the
        /// state left by a previous one.
        /// </summary>
        protected internal override void NonLineareAvvia()
        {
            // The base class runs first. The offsets and positions of this class are then set
            // after it and are not overwritten.
            base.NonLineareAvvia();
            this.m_dtx = 0;
            this.m_dty = 0;
            this.m_dtz = 0;
            this.m_drx = 0;
            this.m_dry = 0;
            this.m_drz = 0;
            RigeneraPosizioni();
        }
        protected internal override void NonLineareAggiorna()
        {
            base.NonLineareAggiorna();
            if (this.NumeroNodi != 1)
                return;
            if (this[0] == null)
                return;
            // Return mapping for X. It runs only when the node exists, the curve exists and the
            // stiffness is positive, because the step divides by m_ktx. The trial force is
            // k*(s-d). The curve position is moved by the change in abscissa since the last
            // update, and its ordinate becomes the force the curve allows. Any excess, divided by
            // k, is added to the plastic offset. Example: k=100, s=0.03, d=0 gives a trial of 3.
            // If the curve allows 2, delta is (3-2)/100 = 0.01, so d becomes 0.01, and the next
            // trial force is 100*(0.03-0.01) = 2, which matches the curve.
            if (m_ltx != null && m_ktx > 0)
            {
                double stx = this[0].SpostamentoX;
                // This uses m_dtx from before this iteration. It must be read before m_dtx is
                // incremented below.
                double ktx_nuovo = m_ktx * (stx - m_dtx);
                // The curve position must be updated before its Y is read as the old force. If the
                // two steps are swapped, delta is computed against the force from the previous
                // iteration.
                m_ltx.AggiornaPosizioneDaX(m_ptx, stx - m_ptx.X);
                double ktx_vecchio = m_ptx.Y;
                double delta = (ktx_nuovo - ktx_vecchio) / m_ktx; // attenzione!
                m_dtx += delta;
            }
            if (m_lty != null && m_kty > 0)
            {
                double sty = this[0].SpostamentoY;
                double kty_nuovo = m_kty * (sty - m_dty);
                m_lty.AggiornaPosizioneDaX(m_pty, sty - m_pty.X);
                double kty_vecchio = m_pty.Y;
                double delta = (kty_nuovo - kty_vecchio) / m_kty; // attenzione!
                m_dty += delta;
            }
            if (m_ltz != null && m_ktz > 0)
            {
                double stz = this[0].SpostamentoZ;
                double ktz_nuovo = m_ktz * (stz - m_dtz);
                m_ltz.AggiornaPosizioneDaX(m_ptz, stz - m_ptz.X);
                double ktz_vecchio = m_ptz.Y;
                double delta = (ktz_nuovo - ktz_vecchio) / m_ktz; // attenzione!
                m_dtz += delta;
            }

            if (m_lrx != null && m_krx > 0)
            {
                double srx = this[0].RotazioneX;
                double krx_nuovo = m_krx * (srx - m_drx);
                m_lrx.AggiornaPosizioneDaX(m_prx, srx - m_prx.X);
                double krx_vecchio = m_prx.Y;
                double delta = (krx_nuovo - krx_vecchio) / m_krx; // attenzione!
                m_drx += delta;
            }
            if (m_lry != null && m_kry > 0)
            {
                double sry = this[0].RotazioneY;
                double kry_nuovo = m_kry * (sry - m_dry);
                m_lry.AggiornaPosizioneDaX(m_pry, sry - m_pry.X);
                double kry_vecchio = m_pry.Y;
                double delta = (kry_nuovo - kry_vecchio) / m_kry; // attenzione!
                m_dry += delta;
            }
            if (m_lrz != null && m_krz > 0)
            {
                double srz = this[0].RotazioneZ;
                double krz_nuovo = m_krz * (srz - m_drz);
                m_lrz.AggiornaPosizioneDaX(m_prz, srz - m_prz.X);
                double krz_vecchio = m_prz.Y;
                double delta = (krz_nuovo - krz_vecchio) / m_krz; // attenzione!
                m_drz += delta;
            }
        }
        /// <summary>
        /// Convergence measure is the largest relative gap, over all active directions, between the
        /// trial force k*(s-d) and the force stored on the curve position. Example: trial 3, curve
        /// 2 gives |2-3|/3 = 0.333. It returns 0 when there is no single node or no active curve.
        /// Unlike NonLineareAggiorna it changes no state, so it can be called any number of times.
        /// </summary>
        protected internal override double NonLineareErrore()
        {
            if (this.NumeroNodi != 1)
                return 0;
            if (this[0] == null)
                return 0;
            // The starting value of 0 means that directions which are not active never raise the
            // error.
            double e = 0;
            if (m_ltx != null && m_ktx > 0)
            {
                double stx = this[0].SpostamentoX;
                double ktx_nuovo = m_ktx * (stx - m_dtx);
                double ktx_vecchio = m_ptx.Y;
                // A zero trial force cannot be used as the divisor. The gap is then divided by k
                // instead, which turns it into a displacement-sized gap. Example: k=100, curve
                // force 0.5 gives 0.005.
                if (ktx_nuovo != 0)
                    e = Math.Max(e, Math.Abs((ktx_vecchio - ktx_nuovo) / ktx_nuovo));
                else
                    e = Math.Max(e, Math.Abs((ktx_nuovo - ktx_vecchio) / m_ktx));
            }
            if (m_lty != null && m_kty > 0)
            {
                double sty = this[0].SpostamentoY;
                double kty_nuovo = m_kty * (sty - m_dty);
                double kty_vecchio = m_pty.Y;
                if (kty_nuovo != 0)
                    e = Math.Max(e, Math.Abs((kty_vecchio - kty_nuovo) / kty_nuovo));
                else
                    e = Math.Max(e, Math.Abs((kty_nuovo - kty_vecchio) / m_kty));
            }
            if (m_ltz != null && m_ktz > 0)
            {
                double stz = this[0].SpostamentoZ;
                double ktz_nuovo = m_ktz * (stz - m_dtz);
                double ktz_vecchio = m_ptz.Y;
                if (ktz_nuovo != 0)
                    e = Math.Max(e, Math.Abs((ktz_vecchio - ktz_nuovo) / ktz_nuovo));
                else
                    e = Math.Max(e, Math.Abs((ktz_nuovo - ktz_vecchio) / m_ktz));
            }

            if (m_lrx != null && m_krx > 0)
            {
                double srx = this[0].RotazioneX;
                double krx_nuovo = m_krx * (srx - m_drx);
                double krx_vecchio = m_prx.Y;
                if (krx_nuovo != 0)
                    e = Math.Max(e, Math.Abs((krx_vecchio - krx_nuovo) / krx_nuovo));
                else
                    e = Math.Max(e, Math.Abs((krx_nuovo - krx_vecchio) / m_krx));
            }
            if (m_lry != null && m_kry > 0)
            {
                double sry = this[0].RotazioneY;
                double kry_nuovo = m_kry * (sry - m_dry);
                double kry_vecchio = m_pry.Y;
                if (kry_nuovo != 0)
                    e = Math.Max(e, Math.Abs((kry_vecchio - kry_nuovo) / kry_nuovo));
                else
                    e = Math.Max(e, Math.Abs((kry_nuovo - kry_vecchio) / m_kry));
            }
            if (m_lrz != null && m_krz > 0)
            {
                double srz = this[0].RotazioneZ;
                double krz_nuovo = m_krz * (srz - m_drz);
                double krz_vecchio = m_prz.Y;
                if (krz_nuovo != 0)
                    e = Math.Max(e, Math.Abs((krz_vecchio - krz_nuovo) / krz_nuovo));
                else
                    e = Math.Max(e, Math.Abs((krz_nuovo - krz_vecchio) / m_krz));
            }
            return e;
        }
        #endregion
        #region Funzioni di verifica
        /// <summary>
        /// Verifica i dati interni dell'elemento.
        /// Segnala bug se chiamata da una parte diversa da quella che cerca bugs ('fs3check.cs': assemblaggio globale).
        /// </summary>
        /// <param name="aee">Ascoltatore per segnalare gli errori.</param>
        /// <returns>Numero errori segnalati.</returns>
        public override int Controlla(IErrAscoltatoreEsteso aee)
        {
            // The count is taken before base.Controlla, so the value returned covers the errors
            // added by this call, including those from the base class, and never earlier ones.
            int n_err = aee.NumeroErrori;
            base.Controlla(aee);
            if (m_ltx != null)
            {
                // A curve needs at least two points, and its last abscissa must be greater than
                // its first. Example: points at x=0 and x=0 give a domain of 0, which is reported
                // as an error.
                if (m_ltx.Numero <= 1 || m_ltx.get_PuntoX(m_ltx.Numero - 1) - m_ltx.get_PuntoX(0) <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": traslazione X, curva non definita o con dominio nullo.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_lty != null)
            {
                if (m_lty.Numero <= 1 || m_lty.get_PuntoX(m_lty.Numero - 1) - m_lty.get_PuntoX(0) <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": traslazione Y, curva non definita o con dominio nullo.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_ltz != null)
            {
                if (m_ltz.Numero <= 1 || m_ltz.get_PuntoX(m_ltz.Numero - 1) - m_ltz.get_PuntoX(0) <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": traslazione Z, curva non definita o con dominio nullo.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_lrx != null)
            {
                if (m_lrx.Numero <= 1 || m_lrx.get_PuntoX(m_lrx.Numero - 1) - m_lrx.get_PuntoX(0) <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": rotazione X, curva non definita o con dominio nullo.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_lry != null)
            {
                if (m_lry.Numero <= 1 || m_lry.get_PuntoX(m_lry.Numero - 1) - m_lry.get_PuntoX(0) <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": rotazione Y, curva non definita o con dominio nullo.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_lrz != null)
            {
                if (m_lrz.Numero <= 1 || m_lrz.get_PuntoX(m_lrz.Numero - 1) - m_lrz.get_PuntoX(0) <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": rotazione Z, curva non definita o con dominio nullo.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_ltx != null)
            {
                // With a curve present the stiffness must be finite and positive. Otherwise the
                // division by k in the non-linear update is not possible, and that direction would
                // be skipped without any notice.
                if (double.IsNaN(m_ktx) || double.IsInfinity(m_ktx) || m_ktx <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": traslazione X, curva definita con rigidezza negativa o nulla.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_lty != null)
            {
                if (double.IsNaN(m_kty) || double.IsInfinity(m_kty) || m_kty <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": traslazione Y, curva definita con rigidezza negativa o nulla.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_ltz != null)
            {
                if (double.IsNaN(m_ktz) || double.IsInfinity(m_ktz) || m_ktz <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": traslazione Z, curva definita con rigidezza negativa o nulla.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_lrx != null)
            {
                if (double.IsNaN(m_krx) || double.IsInfinity(m_krx) || m_krx <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": rotazione X, curva definita con rigidezza negativa o nulla.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_lry != null)
            {
                if (double.IsNaN(m_kry) || double.IsInfinity(m_kry) || m_kry <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": rotazione Y, curva definita con rigidezza negativa o nulla.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            if (m_lrz != null)
            {
                if (double.IsNaN(m_krz) || double.IsInfinity(m_krz) || m_krz <= 0)
                    aee.Errore(
                        string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"MollaNonLineare\": rotazione Z, curva definita con rigidezza negativa o nulla.", this.Id, this.Nome),
                        Err.LivelloErrore.BUG);
            }
            return (aee.NumeroErrori - n_err);
        }
        #endregion
        #region Funzioni di lettura/scrittura da/su XML
        /// <summary>
        /// Converte in formato XML i dati essenziali per la ricostruzione della classe.
        /// </summary>
        /// <param name="wrt">Stream XML sul quale scrivere (gia' aperto).</param>
        /// <param name="ns_uri">Il namespace degli elementi da scrivere ("" se non richiesto).</param>
        public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
        {
            // The order of writing is: fixed attributes, then the twelve null flags, then the base
            // data, then the curves, then the positions. ConvertiDaXml reads in exactly this
            // order, so any change here must be made there as well.
            wrt.WriteStartElement("Fs3EleMollaNonLin", ns_uri);
            wrt.WriteAttributeString("versione", ns_uri, "1.0");
            wrt.WriteAttributeString("tipo", ns_uri, this.GetType().FullName);
            // Each flag records whether the matching child element is missing, because the
            // children carry no name that ties them to a direction.
            wrt.WriteAttributeString("ltxnull", ns_uri, XmlConvert.ToString(m_ltx == null));
            wrt.WriteAttributeString("ltynull", ns_uri, XmlConvert.ToString(m_lty == null));
            wrt.WriteAttributeString("ltznull", ns_uri, XmlConvert.ToString(m_ltz == null));
            wrt.WriteAttributeString("lrxnull", ns_uri, XmlConvert.ToString(m_lrx == null));
            wrt.WriteAttributeString("lrynull", ns_uri, XmlConvert.ToString(m_lry == null));
            wrt.WriteAttributeString("lrznull", ns_uri, XmlConvert.ToString(m_lrz == null));
            wrt.WriteAttributeString("ptxnull", ns_uri, XmlConvert.ToString(m_ptx == null));
            wrt.WriteAttributeString("ptynull", ns_uri, XmlConvert.ToString(m_pty == null));
            wrt.WriteAttributeString("ptznull", ns_uri, XmlConvert.ToString(m_ptz == null));
            wrt.WriteAttributeString("prxnull", ns_uri, XmlConvert.ToString(m_prx == null));
            wrt.WriteAttributeString("prynull", ns_uri, XmlConvert.ToString(m_pry == null));
            wrt.WriteAttributeString("prznull", ns_uri, XmlConvert.ToString(m_prz == null));
            // The base data must come after all attributes. Attributes cannot be written once a
            // child element has been started.
            base.ConvertiInXml(wrt, ns_uri);
            if (m_ltx != null)
                m_ltx.ConvertiInXml(wrt, ns_uri);
            if (m_lty != null)
                m_lty.ConvertiInXml(wrt, ns_uri);
            if (m_ltz != null)
                m_ltz.ConvertiInXml(wrt, ns_uri);
            if (m_lrx != null)
                m_lrx.ConvertiInXml(wrt, ns_uri);
            if (m_lry != null)
                m_lry.ConvertiInXml(wrt, ns_uri);
            if (m_lrz != null)
                m_lrz.ConvertiInXml(wrt, ns_uri);
            if (m_ptx != null)
                m_ptx.ConvertiInXml(wrt, ns_uri);
            if (m_pty != null)
                m_pty.ConvertiInXml(wrt, ns_uri);
            if (m_ptz != null)
                m_ptz.ConvertiInXml(wrt, ns_uri);
            if (m_prx != null)
                m_prx.ConvertiInXml(wrt, ns_uri);
            if (m_pry != null)
                m_pry.ConvertiInXml(wrt, ns_uri);
            if (m_prz != null)
                m_prz.ConvertiInXml(wrt, ns_uri);
            wrt.WriteEndElement();
        }
        /// <summary>
        /// Carica da formato XML i dati essenziali per la ricostruzione della classe.
        /// </summary>
        /// <param name="rdr">Stream XML da cui leggere (gia' aperto).</param>
        /// <param name="ns_uri">Il namespace degli elementi da scrivere ("" se non richiesto).</param>
        public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
        {
            // Attributes are checked strictly by position. A document that has the same attributes
            // in a different order is rejected.
            if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs3EleMollaNonLin")
                throw new ErrXmlConvNomeElementoException("Fs3EleMollaNonLin", rdr.LocalName);
            if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
                throw new ErrXmlConvAttributoMancanteException("Fs3EleMollaNonLin", "versione");
            // Only version "1.0" is accepted. Any other value throws an exception and nothing is
            // read.
            if (rdr.Value != "1.0")
                throw new ErrXmlConvVersioneException("Fs3EleMollaNonLin", rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "tipo")
                throw new ErrXmlConvAttributoMancanteException("Fs3EleMollaNonLin", "tipo");
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "ltxnull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "ltxnull");
            bool ltxnull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "ltynull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "ltynull");
            bool ltynull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "ltznull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "ltznull");
            bool ltznull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "lrxnull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "lrxnull");
            bool lrxnull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "lrynull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "lrynull");
            bool lrynull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "lrznull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "lrznull");
            bool lrznull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "ptxnull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "ptxnull");
            bool ptxnull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "ptynull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "ptynull");
            bool ptynull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "ptznull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "ptznull");
            bool ptznull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "prxnull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "prxnull");
            bool prxnull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "prynull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "prynull");
            bool prynull = XmlConvert.ToBoolean(rdr.Value);
            if (!rdr.MoveToNextAttribute() || rdr.LocalName != "prznull")
                throw new ErrXmlConvAttributoMancanteException("Fs2EleMollaNonLin", "prznull");
            bool prznull = XmlConvert.ToBoolean(rdr.Value);
            // All twelve fields are cleared first, as in the copy constructor, so no curve or
            // position that the file does not hold survives the load. Each one that the flags say
            // was saved is created below before being read.
            this.m_ltx = null;
            this.m_lty = null;
            this.m_ltz = null;
            this.m_lrx = null;
            this.m_lry = null;
            this.m_lrz = null;
            this.m_ptx = null;
            this.m_pty = null;
            this.m_ptz = null;
            this.m_prx = null;
            this.m_pry = null;
            this.m_prz = null;
            // Back on the element, its depth is saved. Each later loop stops as soon as the reader
            // comes back to that depth, so an empty element or missing children end the read
            // instead of moving past it.
            rdr.MoveToElement();
            int d = rdr.Depth;
            rdr.Read();
            if (rdr.Depth <= d)
                return;
            // Skips whitespace and other nodes that are not elements until the first child
            // element, which holds the base data.
            while (rdr.NodeType != XmlNodeType.Element)
            {
                rdr.Read();
                if (rdr.Depth <= d)
                    return;
            }
            base.ConvertiDaXml(rdr, ns_uri);
            // A child is read only when its flag says it was written. The flags keep the children
            // matched to the right field in the same order as ConvertiInXml.
            if (!ltxnull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_ltx = new MatFunLineaSpezzata();
                m_ltx.ConvertiDaXml(rdr, ns_uri);
            }
            if (!ltynull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_lty = new MatFunLineaSpezzata();
                m_lty.ConvertiDaXml(rdr, ns_uri);
            }
            if (!ltznull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_ltz = new MatFunLineaSpezzata();
                m_ltz.ConvertiDaXml(rdr, ns_uri);
            }
            if (!lrxnull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_lrx = new MatFunLineaSpezzata();
                m_lrx.ConvertiDaXml(rdr, ns_uri); 
            }
            if (!lrynull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_lry = new MatFunLineaSpezzata();
                m_lry.ConvertiDaXml(rdr, ns_uri); 
            }
            if (!lrznull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_lrz = new MatFunLineaSpezzata();
                m_lrz.ConvertiDaXml(rdr, ns_uri);
            }
            if (!ptxnull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_ptx = new MatFunLineaSpezzata.Posizione();
                m_ptx.ConvertiDaXml(rdr, ns_uri);
            }
            if (!ptynull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_pty = new MatFunLineaSpezzata.Posizione();
                m_pty.ConvertiDaXml(rdr, ns_uri);
            }
            if (!ptznull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_ptz = new MatFunLineaSpezzata.Posizione();
                m_ptz.ConvertiDaXml(rdr, ns_uri);
            }
            if (!prxnull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_prx = new MatFunLineaSpezzata.Posizione();
                m_prx.ConvertiDaXml(rdr, ns_uri);
            }
            if (!prynull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_pry = new MatFunLineaSpezzata.Posizione();
                m_pry.ConvertiDaXml(rdr, ns_uri);
            }
            if (!prznull)
            {
                while (rdr.NodeType != XmlNodeType.Element)
                {
                    rdr.Read();
                    if (rdr.Depth <= d)
                        return;
                }
                m_prz = new MatFunLineaSpezzata.Posizione();
                m_prz.ConvertiDaXml(rdr, ns_uri); 
            }
            // Moves the reader past the end of this element, so whoever called this method
            // continues after it.
            XmlConv.XmlEsciDaElemento(rdr, d);
        }
        /// <summary>
        /// Restituisce il nome dell'elemento che rappresenta questa classe in ConvertiInXml (compreso il prefisso del namespace).
        /// </summary>
        /// <param name="ns_prefix">Prefisso namespace.</param>
        /// <returns>Nome elemento completo.</returns>
        public static string NomeElementoXml(string ns_prefix)
        {
            // With no prefix the bare name is returned, and otherwise "prefix:Fs3EleMollaNonLin".
            // Example: "a" gives "a:Fs3EleMollaNonLin".
            if (string.IsNullOrEmpty(ns_prefix))
                return "Fs3EleMollaNonLin";
            return ns_prefix + ":Fs3EleMollaNonLin";
        }
        #endregion
    }
}
