/*
 * Holds one fill setting of a style: its kind, plus the colours, motif, gradient angle and tile
 * image each kind reads. It notifies the owning style through SegnalaStileCambiato whenever a
 * setter stores a different value. Every property follows the same compare-then-notify pattern, so
 * a new field needs that setter and a place in Equals. It may go into GetHashCode only if Equals
 * compares it. Clone and Equals leave the owner out, so a copy compares equal to its source but
 * raises no notices.
 */
using System;
using System.ComponentModel;
using System.Drawing;

namespace MideVan {
    /// <summary>
    /// Dati di riempimento (tinta) di uno stile: colore unito, sfumatura lineare, motivo o
    /// immagine ripetuta.
    /// </summary>
    [Serializable()]
    public sealed class CadDatiTinta {
        /// <summary>
        /// Tipo di riempimento. I nomi dopo il primo di ogni valore sono sinonimi usati dai chiamanti.
        /// </summary>
        public enum TipoRetino {
            Nessuno,
            /// <summary>Colore unito.</summary>
            Solido,
            /// <summary>Sfumatura lineare da GradLinColore0 a GradLinColore1.</summary>
            GradienteLineare,
            /// <summary>Motivo MotivoStile di colore MotivoColore su fondo Colore.</summary>
            Motivo,
            /// <summary>Immagine Piastrella ripetuta con scala PiastrellaScala.</summary>
            Piastrella,
            /// <summary>
            /// Aliases share the underlying number, so a Tipo set to Colore, Tinta or any other
            /// alias of Solido equals Solido. For the same reason, a switch cannot list two names
            /// of one value as separate cases.
            /// </summary>
            Colore = Solido, Tinta = Solido, Pieno = Solido, TinteUnita = Solido, Continuo = Solido, ColoreSolido = Solido,
            Gradiente = GradienteLineare, GradientLineare = GradienteLineare, Grad_Lin = GradienteLineare, GradLin = GradienteLineare,
            SfumaturaLineare = GradienteLineare, Sfumatura = GradienteLineare, RampaLineare = GradienteLineare,
            GradPerLinea = GradienteLineare, Deriva = GradienteLineare,
            Tratteggio = Motivo, Righe = Motivo, MotivoSfumato = Motivo, Solidale = Motivo, SimboloVettoriale = Motivo,
            Bitmap = Piastrella, Personalizzato = Piastrella
        }

        /// <summary>
        /// Motivi di riempimento.
        /// </summary>
        public enum StileMotivo {
            Vuoto,
            Tratteggio,
            ForDiag,
            Mattoni,
            AQuadri3,
            Moduli,
            Bacino,
            MotivoAlternato
        }

        #region Membri
        /// <summary>
        /// This field is not serialized, so after deserialization the owner is null and changes go
        /// unreported until Stile is assigned.
        /// </summary>
        [NonSerialized()]
        private CadStile m_sti = null;
        /// <summary>
        /// A new instance is a solid black fill with no motif, a white-to-black gradient at 0
        /// degrees and a tile scale of 1.
        /// </summary>
        private TipoRetino m_tip = TipoRetino.Solido;
        private Color m_col = Color.Black;
        private StileMotivo m_mst = StileMotivo.Vuoto;
        private Color m_mcol = Color.Black;
        private Single m_gang = 0f;
        private Color m_gcol0 = Color.White;
        private Color m_gcol1 = Color.Black;
        private Risorse.NomeImmagine m_pia;
        private Single m_psca = 1f;
        #endregion

        public CadDatiTinta() { }
        internal CadDatiTinta(CadStile sti) {
            m_sti = sti;
        }

        /// <summary>
        /// Stile a cui appartengono i dati.
        /// </summary>
        [Browsable(false)]
        public CadStile Stile {
            get { return m_sti; }
            set { m_sti = value; }
        }

        private void Cambiato() {
            if (m_sti != null) m_sti.SegnalaStileCambiato();
        }

        [Description("Tipo di riempimento.")]
        public TipoRetino Tipo {
            get { return m_tip; }
            // The compare guard keeps repeated assignments from raising change notices. Every
            // setter below uses the same guard.
            set { if (m_tip != value) { m_tip = value; Cambiato(); } }
        }
        [Description("Colore del riempimento.")]
        public Color Colore {
            get { return m_col; }
            set { if (m_col != value) { m_col = value; Cambiato(); } }
        }
        [Description("Motivo del riempimento.")]
        public StileMotivo MotivoStile {
            get { return m_mst; }
            set { if (m_mst != value) { m_mst = value; Cambiato(); } }
        }
        [Description("Colore del motivo.")]
        public Color MotivoColore {
            get { return m_mcol; }
            set { if (m_mcol != value) { m_mcol = value; Cambiato(); } }
        }
        [Description("Angolo della sfumatura lineare [gradi].")]
        public Single GradLinAngolo {
            get { return m_gang; }
            // Floats are compared exactly, so any different value, however small, counts as a
            // change.
            set { if (m_gang != value) { m_gang = value; Cambiato(); } }
        }
        [Description("Colore iniziale della sfumatura lineare.")]
        public Color GradLinColore0 {
            get { return m_gcol0; }
            set { if (m_gcol0 != value) { m_gcol0 = value; Cambiato(); } }
        }
        [Description("Colore finale della sfumatura lineare.")]
        public Color GradLinColore1 {
            get { return m_gcol1; }
            set { if (m_gcol1 != value) { m_gcol1 = value; Cambiato(); } }
        }
        [Description("Immagine ripetuta.")]
        public Risorse.NomeImmagine Piastrella {
            get { return m_pia; }
            // The value is compared with Equals, so change detection follows that type's own
            // equality.
            set { if (!m_pia.Equals(value)) { m_pia = value; Cambiato(); } }
        }
        [Description("Scala dell'immagine ripetuta.")]
        public Single PiastrellaScala {
            get { return m_psca; }
            set { if (m_psca != value) { m_psca = value; Cambiato(); } }
        }

        /// <summary>
        /// Copia dei dati, senza stile di appartenenza.
        /// </summary>
        public CadDatiTinta Clone() {
            CadDatiTinta c = (CadDatiTinta)this.MemberwiseClone();
            // MemberwiseClone copies every field, and then the owner is cleared so edits to the
            // copy don't reach the source's style.
            c.m_sti = null;
            return c;
        }

        public override bool Equals(object obj) {
            CadDatiTinta comp = obj as CadDatiTinta;
            if (comp is null) return false;
            // All nine data fields are compared and the owner is not, so a clone equals its
            // source.
            return m_tip == comp.m_tip && m_col == comp.m_col && m_mst == comp.m_mst && m_mcol == comp.m_mcol
                && m_gang == comp.m_gang && m_gcol0 == comp.m_gcol0 && m_gcol1 == comp.m_gcol1
                && m_pia.Equals(comp.m_pia) && m_psca == comp.m_psca;
        }
        public override int GetHashCode() {
            // Mixes the colour and the kind, both of which Equals compares, so equal tints always
            // hash alike. Tints that differ only in motif or gradient collide.
            return m_col.GetHashCode() ^ (int)m_tip;
        }
    }
}
