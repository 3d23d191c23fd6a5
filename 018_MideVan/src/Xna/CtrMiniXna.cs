using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing.Imaging;
using System.Windows.Forms;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Controllo XNA.

    /// <summary>
    /// Controllo che ospita una scena XNA: tiene gli elementi, ne crea le risorse, li disegna
    /// (3D, poi i disegni riordinati, poi 2D fra Begin ed End dello SpriteBatch) e muove la
    /// camera con il mouse (tasto centrale: rotazione o traslazione, la barra spazio cambia
    /// modo; rotella: zoom) e con la tastiera (E/Q su e giù, frecce destra e sinistra, I/K
    /// rotazione attorno all'asse orizzontale, U/J attorno all'asse verticale, frecce su e giù
    /// zoom).
    /// </summary>
    public class CtrMiniXna : UserControl
    {
        /// <summary>
        /// Azione del mouse con il tasto centrale premuto.
        /// </summary>
        public enum ModoMouse
        {
            Rotazione,
            Traslazione
        }

        // Angolo di vista verticale, passo angolare da tastiera (radianti), tempo di un passo da
        // tastiera (secondi) e rotazione per pixel di trascinamento (radianti).
        private const float ANGOLO_VISTA = (float)(Math.PI / 4.0);
        private const float PASSO_ROTAZIONE = (float)(2.0 * Math.PI / 180.0);
        private const float TEMPO_PASSO = 0.05f;
        private const float ROTAZIONE_PIXEL = 0.01f;

        private readonly List<XnaElemento> m_scena = new List<XnaElemento>();
        private readonly List<XnaElemento> m_nuovi = new List<XnaElemento>();
        private readonly XnaBase.OpzDisegno m_opzd = new XnaBase.OpzDisegno();
        private readonly Stopwatch m_tempo = Stopwatch.StartNew();
        private TimeSpan m_tprec = TimeSpan.Zero;
        private GraphicsDevice m_dev;
        private XnaEffetti m_eff;
        private XnaRisorse m_ris;
        private SpriteBatch m_sb;

        // Camera in coordinate XNA: bersaglio, versore dal bersaglio alla camera, alto e distanza.
        private Vector3 m_ber = Vector3.Zero;
        private Vector3 m_dir = Vector3.Normalize(new Vector3(1f, 1f, 1f));
        private Vector3 m_alto = new Vector3(0f, 1f, 0f);
        private float m_dist = 1000f;
        private float m_raggio = 500f;

        private ModoMouse m_mm = ModoMouse.Rotazione;
        private float m_vtr = 100f;
        private bool m_trascina;
        private System.Drawing.Point m_pm;

        /// <summary>
        /// Costruttore.
        /// </summary>
        public CtrMiniXna()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint |
                ControlStyles.UserPaint | ControlStyles.Selectable, true);
        }

        #region Proprietà
        /// <summary>
        /// Velocità di traslazione da tastiera in unità della scena al secondo: ogni pressione di
        /// tasto sposta la camera di quanto percorre in un ventesimo di secondo.
        /// </summary>
        [DefaultValue(100f)]
        public float XnaVtrTastiera
        {
            get { return m_vtr; }
            set { m_vtr = value; }
        }

        /// <summary>
        /// Azione del mouse con il tasto centrale premuto.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ModoMouse XnaModoMouse
        {
            get { return m_mm; }
            set { m_mm = value; }
        }
        #endregion

        #region Scena
        /// <summary>
        /// Toglie tutti gli elementi dalla scena, distruggendone le risorse.
        /// </summary>
        /// <param name="ridisegna">Se vero, ridisegna subito il controllo.</param>
        public void XnaScenaSvuota(bool ridisegna)
        {
            foreach (XnaElemento e in m_scena)
            {
                e.DistruggiRisorse();
            }
            m_scena.Clear();
            m_nuovi.Clear();
            if (ridisegna)
            {
                Invalidate();
            }
        }

        /// <summary>
        /// Aggiunge elementi alla scena (le risorse sono create al primo disegno).
        /// </summary>
        /// <param name="le">Elementi.</param>
        public void XnaScenaAggiungi(IEnumerable<XnaElemento> le)
        {
            foreach (XnaElemento e in le)
            {
                m_scena.Add(e);
                m_nuovi.Add(e);
            }
            Invalidate();
        }

        /// <summary>
        /// Inquadra tutta la scena dalla direzione attuale.
        /// </summary>
        public void XnaVistaOttimizza()
        {
            PreparaRisorse();
            BoundingSphere bs = new BoundingSphere(Vector3.Zero, 0f);
            bool primo = true;
            foreach (XnaElemento e in m_scena)
            {
                if (e.HaLimiti)
                {
                    BoundingSphere bse = e.SferaCircoscritta(m_ris);
                    bs = (primo ? bse : BoundingSphere.CreateMerged(bs, bse));
                    primo = false;
                }
            }
            m_ber = bs.Center;
            m_raggio = Math.Max(bs.Radius, 1f);
            //Angolo minore fra quello verticale e quello orizzontale
            float av = ANGOLO_VISTA;
            float ah = 2f * (float)Math.Atan(Math.Tan(av * 0.5f) * Rapporto());
            m_dist = m_raggio / (float)Math.Sin(Math.Min(av, ah) * 0.5f);
            Invalidate();
        }

        /// <summary>
        /// Inquadra tutta la scena da una vista standard.
        /// </summary>
        /// <param name="vs">Vista.</param>
        public void XnaVistaOttimizza(XnaBase.VistaStandard vs)
        {
            G3dPunto d;
            G3dPunto a = new G3dPunto(0, 0, 1);
            switch (vs)
            {
                case XnaBase.VistaStandard.Retro:
                    d = new G3dPunto(0, 1, 0);
                    break;
                case XnaBase.VistaStandard.Sx:
                    d = new G3dPunto(-1, 0, 0);
                    break;
                case XnaBase.VistaStandard.Dx:
                    d = new G3dPunto(1, 0, 0);
                    break;
                case XnaBase.VistaStandard.Sopra:
                    d = new G3dPunto(0, 0, 1);
                    a = new G3dPunto(0, 1, 0);
                    break;
                case XnaBase.VistaStandard.Traversa:
                    d = new G3dPunto(1, -1, 0);
                    break;
                case XnaBase.VistaStandard.TraversaRetro:
                    d = new G3dPunto(1, 1, 0);
                    break;
                default:
                    d = new G3dPunto(1, -1, 1);
                    break;
            }
            m_dir = Vector3.Normalize(XnaBase.RHPunto(d));
            m_alto = Vector3.Normalize(XnaBase.RHPunto(a));
            XnaVistaOttimizza();
        }

        /// <summary>
        /// Salva in JPEG l'immagine che il controllo mostra.
        /// </summary>
        /// <param name="nomefile">Nome del file.</param>
        public void XnaSalvaScreenshotJpg(string nomefile)
        {
            using (System.Drawing.Bitmap bmp = new System.Drawing.Bitmap(Math.Max(ClientSize.Width, 1), Math.Max(ClientSize.Height, 1)))
            {
                DrawToBitmap(bmp, new System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height));
                bmp.Save(nomefile, ImageFormat.Jpeg);
            }
        }
        #endregion

        #region Disegno
        /// <summary>
        /// Crea il dispositivo e le risorse degli elementi aggiunti dall'ultimo disegno.
        /// </summary>
        private void PreparaRisorse()
        {
            if (Object.ReferenceEquals(m_dev, null))
            {
                m_dev = new GraphicsDevice();
                m_eff = new XnaEffetti(m_dev);
                m_ris = new XnaRisorse(m_dev, new SpriteFont(Font.Size * 0.6f, Font.Height));
                m_sb = new SpriteBatch(m_dev);
            }
            foreach (XnaElemento e in m_nuovi)
            {
                e.Inizializza(m_dev, m_opzd);
                e.CreaRisorse(m_dev, m_ris, m_opzd);
            }
            m_nuovi.Clear();
        }

        /// <summary>
        /// Rapporto larghezza/altezza dell'area di disegno.
        /// </summary>
        private float Rapporto()
        {
            return (float)Math.Max(ClientSize.Width, 1) / Math.Max(ClientSize.Height, 1);
        }

        /// <summary>
        /// Disegna la scena: aggiornamento, disegno 3D, disegni riordinati e disegno 2D.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            PreparaRisorse();
            m_dev.Viewport = new Viewport(0, 0, Math.Max(ClientSize.Width, 1), Math.Max(ClientSize.Height, 1));
            m_eff.MatriceVista = Matrix.CreateLookAt(m_ber + m_dir * m_dist, m_ber, m_alto);
            m_eff.MatriceProiezione = Matrix.CreatePerspectiveFieldOfView(ANGOLO_VISTA, Rapporto(),
                Math.Max(m_dist - 2f * m_raggio, m_dist * 0.001f), m_dist + 2f * m_raggio);

            TimeSpan tt = m_tempo.Elapsed;
            TimeSpan dt = tt - m_tprec;
            m_tprec = tt;
            foreach (XnaElemento xe in m_scena)
            {
                xe.Aggiorna(tt, dt, m_opzd);
            }
            foreach (XnaElemento xe in m_scena)
            {
                xe.Disegna3D(m_eff, m_ris, m_opzd);
            }
            m_ris.DisegnaRiordinati();
            m_sb.Begin();
            foreach (XnaElemento xe in m_scena)
            {
                xe.Disegna2D(m_sb, m_eff, m_ris, m_opzd);
            }
            m_sb.End();
        }

        /// <summary>
        /// Libera le risorse degli elementi.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                XnaScenaSvuota(false);
            }
            base.Dispose(disposing);
        }
        #endregion

        #region Camera
        /// <summary>
        /// Vettore v ruotato dell'angolo a attorno all'asse unitario k (formula di Rodrigues).
        /// </summary>
        private static Vector3 Ruota(Vector3 v, Vector3 k, float a)
        {
            float c = (float)Math.Cos(a);
            float s = (float)Math.Sin(a);
            return v * c + Vector3.Cross(k, v) * s + k * (Vector3.Dot(k, v) * (1f - c));
        }

        /// <summary>
        /// Versore verso destra sullo schermo.
        /// </summary>
        private Vector3 Destra()
        {
            return Vector3.Normalize(Vector3.Cross(m_alto, m_dir));
        }

        /// <summary>
        /// Versore verso l'alto sullo schermo.
        /// </summary>
        private Vector3 AltoSchermo()
        {
            return Vector3.Cross(m_dir, Destra());
        }

        /// <summary>
        /// Ruota la camera attorno al bersaglio: oriz attorno all'asse verticale della scena,
        /// vert attorno all'asse orizzontale dello schermo.
        /// </summary>
        private void RuotaCamera(float oriz, float vert)
        {
            Vector3 y = new Vector3(0f, 1f, 0f);
            m_dir = Vector3.Normalize(Ruota(m_dir, y, oriz));
            m_alto = Vector3.Normalize(Ruota(m_alto, y, oriz));
            Vector3 d = Destra();
            m_dir = Vector3.Normalize(Ruota(m_dir, d, vert));
            m_alto = Vector3.Normalize(Ruota(m_alto, d, vert));
            Invalidate();
        }

        /// <summary>
        /// Trasla camera e bersaglio sul piano dello schermo.
        /// </summary>
        private void TraslaCamera(float dx, float dy)
        {
            m_ber = m_ber + Destra() * dx + AltoSchermo() * dy;
            Invalidate();
        }

        /// <summary>
        /// Avvicina (d positivo) o allontana la camera dal bersaglio.
        /// </summary>
        private void AvvicinaCamera(float d)
        {
            m_dist = Math.Max(m_dist - d, m_raggio * 0.01f);
            Invalidate();
        }
        #endregion

        #region Mouse e tastiera
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (e.Button == MouseButtons.Middle)
            {
                m_trascina = true;
                m_pm = e.Location;
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!m_trascina)
            {
                return;
            }
            int dx = e.X - m_pm.X;
            int dy = e.Y - m_pm.Y;
            m_pm = e.Location;
            if (m_mm == ModoMouse.Rotazione)
            {
                RuotaCamera(-dx * ROTAZIONE_PIXEL, -dy * ROTAZIONE_PIXEL);
            }
            else
            {
                //Un pixel vale l'altezza inquadrata alla distanza del bersaglio divisa per i pixel
                float sc = 2f * m_dist * (float)Math.Tan(ANGOLO_VISTA * 0.5f) / Math.Max(ClientSize.Height, 1);
                TraslaCamera(-dx * sc, dy * sc);
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (e.Button == MouseButtons.Middle)
            {
                m_trascina = false;
            }
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            AvvicinaCamera(m_dist * 0.1f * Math.Sign(e.Delta));
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Left:
                case Keys.Right:
                case Keys.Up:
                case Keys.Down:
                    return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            float p = m_vtr * TEMPO_PASSO;
            switch (e.KeyCode)
            {
                case Keys.Space:
                    m_mm = (m_mm == ModoMouse.Rotazione ? ModoMouse.Traslazione : ModoMouse.Rotazione);
                    break;
                case Keys.E:
                    TraslaCamera(0f, p);
                    break;
                case Keys.Q:
                    TraslaCamera(0f, -p);
                    break;
                case Keys.Right:
                    TraslaCamera(p, 0f);
                    break;
                case Keys.Left:
                    TraslaCamera(-p, 0f);
                    break;
                case Keys.I:
                    RuotaCamera(0f, PASSO_ROTAZIONE);
                    break;
                case Keys.K:
                    RuotaCamera(0f, -PASSO_ROTAZIONE);
                    break;
                case Keys.U:
                    RuotaCamera(PASSO_ROTAZIONE, 0f);
                    break;
                case Keys.J:
                    RuotaCamera(-PASSO_ROTAZIONE, 0f);
                    break;
                case Keys.Up:
                    AvvicinaCamera(p);
                    break;
                case Keys.Down:
                    AvvicinaCamera(-p);
                    break;
                default:
                    return;
            }
            e.Handled = true;
        }
        #endregion
    }
}
