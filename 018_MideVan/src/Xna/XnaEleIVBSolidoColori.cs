using System;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace MideVan
{
    // Solidi a colori.

    /// <summary>
    /// Base degli elementi solidi a colori (cilindri, sfere, parallelepipedi, superfici fra due
    /// polilinee). La classe derivata calcola i triangoli, con un colore per vertice e le facce
    /// esterne in senso antiorario viste da fuori; il disegno lo fa una lista di triangoli
    /// XnaEleIVBListaTriIndColoriTexture creata con le risorse grafiche.
    /// </summary>
    public abstract class XnaEleIVBSolidoColori : XnaElemento
    {
        private G3dPunto[] m_pt;
        private Color[] m_ct;
        private G2dPunto[] m_tc;
        private uint[] m_it;
        private bool m_eb;
        private bool m_ab;
        private bool m_rce;
        private XnaEleIVBListaTriIndColoriTexture m_lt;

        /// <summary>
        /// Costruttore.
        /// </summary>
        /// <param name="eb">Se vero, disegna i contorni dei triangoli.</param>
        /// <param name="ab">Se vero, abilita blending.</param>
        /// <param name="eis">Stringa di informazioni aggiuntive.</param>
        protected XnaEleIVBSolidoColori(bool eb, bool ab, string eis)
            : base(eis)
        {
            m_eb = eb;
            m_ab = ab;
            ImpostaTriangoli(new G3dPunto[] { }, new Color[] { }, new G2dPunto[] { }, new uint[] { });
        }

        /// <summary>
        /// Imposta i triangoli dell'elemento (dal costruttore della classe derivata).
        /// </summary>
        /// <param name="pt">Vertici.</param>
        /// <param name="ct">Colore di ogni vertice.</param>
        /// <param name="tc">Coordinate texture di ogni vertice.</param>
        /// <param name="it">Indici dei triangoli (terne).</param>
        protected void ImpostaTriangoli(G3dPunto[] pt, Color[] ct, G2dPunto[] tc, uint[] it)
        {
            m_pt = pt;
            m_ct = ct;
            m_tc = tc;
            m_it = it;
        }

        /// <summary>
        /// Se vero, anche le facce viste dall'interno sono riempite con il colore e la luce di
        /// quelle esterne (ogni triangolo è ripetuto con il verso opposto e di ognuno si disegna
        /// la faccia rivolta alla camera); se falso, viste dall'interno restano in ombra.
        /// </summary>
        public bool RiempiColoreEsterno
        {
            get { return m_rce; }
            set { m_rce = value; }
        }

        #region XnaElemento
        /// <summary>
        /// Elemento ha limiti?
        /// </summary>
        protected override bool EleHaLimiti
        {
            get { return m_pt.Length > 0; }
        }

        /// <summary>
        /// Inizializzazione rappresentazione.
        /// </summary>
        protected override void EleInizializza(GraphicsDevice dev, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Creazione risorse grafiche: la lista dei triangoli e i suoi buffer.
        /// </summary>
        protected override void EleCreaRisorse(GraphicsDevice dev, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            EleDistruggiRisorse();
            G3dPunto[] pt = m_pt;
            Color[] ct = m_ct;
            G2dPunto[] tc = m_tc;
            uint[] it = m_it;
            CullMode cm = CullMode.None;
            if (m_rce)
            {
                //Vertici ripetuti, così che le due facce abbiano normali proprie
                int n = m_pt.Length;
                pt = new G3dPunto[2 * n];
                ct = new Color[2 * n];
                tc = new G2dPunto[2 * n];
                Array.Copy(m_pt, pt, n); Array.Copy(m_pt, 0, pt, n, n);
                Array.Copy(m_ct, ct, n); Array.Copy(m_ct, 0, ct, n, n);
                Array.Copy(m_tc, tc, n); Array.Copy(m_tc, 0, tc, n, n);
                it = new uint[2 * m_it.Length];
                Array.Copy(m_it, it, m_it.Length);
                for (int i = 0; i + 2 < m_it.Length; i += 3)
                {
                    it[m_it.Length + i] = m_it[i + 2] + (uint)n;
                    it[m_it.Length + i + 1] = m_it[i + 1] + (uint)n;
                    it[m_it.Length + i + 2] = m_it[i] + (uint)n;
                }
                //Le facce antiorarie viste dalla camera sono quelle con la normale verso di essa
                cm = CullMode.CullClockwiseFace;
            }
            m_lt = new XnaEleIVBListaTriIndColoriTexture(pt, ct, tc, it, String.Empty, cm, null, m_ab, m_eb, InfoStringa);
            m_lt.CreaRisorse(dev, ris, opzd);
        }

        /// <summary>
        /// Distruzione risorse grafiche.
        /// </summary>
        protected override void EleDistruggiRisorse()
        {
            if (!Object.ReferenceEquals(m_lt, null))
            {
                m_lt.DistruggiRisorse();
                m_lt = null;
            }
        }

        /// <summary>
        /// Aggiornamento elemento.
        /// </summary>
        protected override void EleAggiorna(TimeSpan tt, TimeSpan dt, XnaBase.OpzDisegno opzd)
        {
            if (!Object.ReferenceEquals(m_lt, null))
            {
                m_lt.Aggiorna(tt, dt, opzd);
            }
        }

        /// <summary>
        /// Disegna elemento in 2D: niente.
        /// </summary>
        protected override void EleDisegna2D(SpriteBatch sb, XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
        }

        /// <summary>
        /// Disegna elemento in 3D (se le risorse sono state create).
        /// </summary>
        protected override void EleDisegna3D(XnaEffetti eff, XnaRisorse ris, XnaBase.OpzDisegno opzd)
        {
            if (!Object.ReferenceEquals(m_lt, null))
            {
                m_lt.Disegna3D(eff, ris, opzd);
            }
        }

        /// <summary>
        /// Sfera circoscritta ai vertici (già in coordinate mondo).
        /// </summary>
        protected override BoundingSphere EleSferaCircoscritta(XnaRisorse ris)
        {
            Vector3[] vp = new Vector3[m_pt.Length];
            for (int i = 0; i < m_pt.Length; i++)
            {
                vp[i] = XnaBase.RHPunto(m_pt[i]);
            }
            return XnaBase.CalcolaSferaCircoscrittaBubble(vp, true);
        }

        /// <summary>
        /// Intersezione con un raggio: sui triangoli quando le risorse ci sono, altrimenti sulla
        /// sfera circoscritta.
        /// </summary>
        protected override bool EleIntersecaRaggio(Ray r, bool cc, XnaRisorse ris, out Vector3 pi, out string ie)
        {
            if (!Object.ReferenceEquals(m_lt, null))
            {
                return m_lt.IntersecaRaggio(r, cc, ris, out pi, out ie);
            }
            return base.EleIntersecaRaggio(r, cc, ris, out pi, out ie);
        }

        /// <summary>
        /// Clona (i triangoli, fissati dal costruttore, sono condivisi; la copia crea le sue risorse).
        /// </summary>
        /// <returns>Il clone.</returns>
        public override XnaElemento Clone()
        {
            XnaEleIVBSolidoColori xe = (XnaEleIVBSolidoColori)MemberwiseClone();
            xe.m_lt = null;
            return xe;
        }
        #endregion

        /// <summary>
        /// Test di uguaglianza: stesso tipo, stessi triangoli e stesse opzioni.
        /// </summary>
        /// <param name="obj">Oggetto di confronto.</param>
        /// <returns>True se i due oggetti sono uguali, false altrimenti.</returns>
        public override bool Equals(object obj)
        {
            XnaEleIVBSolidoColori xe2 = obj as XnaEleIVBSolidoColori;
            if (Object.ReferenceEquals(xe2, null))
            {
                return false;
            }
            if (m_eb != xe2.m_eb || m_ab != xe2.m_ab || m_rce != xe2.m_rce || m_pt.Length != xe2.m_pt.Length ||
                m_it.Length != xe2.m_it.Length)
            {
                return false;
            }
            for (int i = 0; i < m_pt.Length; i++)
            {
                if (m_pt[i] != xe2.m_pt[i] || m_ct[i] != xe2.m_ct[i])
                {
                    return false;
                }
            }
            for (int i = 0; i < m_it.Length; i++)
            {
                if (m_it[i] != xe2.m_it[i])
                {
                    return false;
                }
            }
            return base.Equals(obj);
        }

        /// <summary>
        /// Restituisce il codice hash.
        /// </summary>
        /// <returns>Il codice hash.</returns>
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
