/*
 * Holds a line style made of stroke data, a fill flag and fill data, with each data object
 * pointing back to its owning style through Stile. The setters store new data, rebind that back
 * reference and call SegnalaStileCambiato. Serialization writes and reads the three members under
 * fixed keys. Clone and Equals handle the same three members on top of the base style.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace MideVan {
    /// <summary>
    /// Contiene le definizioni di stile per le linee.
    /// </summary>
    [Serializable()]
    public sealed class CadStileTratto : CadStile {
        #region Membri
        private CadDatiTratto m_tr;
        private Boolean m_uda;
        private CadDatiTinta m_dar;
        #endregion

        #region Costruttori
        /// <summary>
        /// The default style has an empty name and index -1, and passes true for both base flags.
        /// </summary>
        public CadStileTratto() : this(string.Empty, -1, true, true) { }
        internal CadStileTratto(String nome, Int32 ind, Boolean vis, Boolean pro) : base(nome, ind, vis, pro) {
            // Stroke data starts from 0.2, the fill flag starts off and the fill data uses its
            // defaults; both data objects receive this style as their owner.
            m_tr = new CadDatiTratto(this, 0.2f);
            m_uda = false;
            m_dar = new CadDatiTinta(this);
        }
        #endregion

        #region Serializzazione
        protected CadStileTratto(SerializationInfo info, StreamingContext context) : base(info, context) {
            // These keys must match the ones in AddObjectData exactly; renaming one on either side
            // leaves existing streams without the value this constructor asks for.
            m_tr = (CadDatiTratto)info.GetValue("DatiStileLinea", typeof(CadDatiTratto));
            m_uda = info.GetBoolean("UsaDatiStileArea");
            m_dar = (CadDatiTinta)info.GetValue("DatiStileArea", typeof(CadDatiTinta));
        }
        protected override void AddObjectData(SerializationInfo info, StreamingContext context) {
            info.AddValue("DatiStileLinea", m_tr, typeof(CadDatiTratto));
            info.AddValue("UsaDatiStileArea", m_uda);
            info.AddValue("DatiStileArea", m_dar, typeof(CadDatiTinta));
        }
        #endregion

        #region Proprietà
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal override CadStile.TipologiaStile StileTipo {
            get { return CadStile.TipologiaStile.Tratto; }
        }
        #endregion

        #region Metodi
        internal override CadStile Clone() {
            // I dati sono clonati e riassegnati alla copia, così i due stili non condividono nulla.
            CadStileTratto res = (CadStileTratto)this.MemberwiseClone();
            res.m_tr = this.m_tr.Clone(); res.m_tr.Stile = res;
            res.m_dar = this.m_dar.Clone(); res.m_dar.Stile = res;
            return res;
        }
        public override bool Equals(object obj) {
            // Base equality is tested first, then the concrete type. The data objects are compared
            // through Object.Equals, which also counts two nulls as equal.
            if (!base.Equals(obj)) return false;
            CadStileTratto comp = obj as CadStileTratto;
            if (comp is null) return false;
            if (!Object.Equals(m_tr, comp.m_tr)) return false;
            if (m_uda != comp.m_uda) return false;
            if (!Object.Equals(m_dar, comp.m_dar)) return false;
            return true;
        }
        /// <summary>
        /// The hash comes from the base only, which stays consistent with Equals because styles
        /// equal here are always equal for the base too.
        /// </summary>
        public override int GetHashCode() {
            return base.GetHashCode();
        }
        #endregion

        #region Proprietà generali
        [Category("MideVan - Linea")]
        [Description("Stile tratto.")]
        public CadDatiTratto Tratto {
            get { return m_tr; }
            set {
                // Assigning the same instance does nothing. Any other instance is stored and
                // signalled even if it compares equal, because the reference test alone already
                // makes the condition true.
                if (!Object.ReferenceEquals(m_tr, value) || !Object.Equals(m_tr, value)) {
                    m_tr = value;
                    // Rebinding the owner makes the assigned data belong to this style from now
                    // on.
                    m_tr.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Linea")]
        [DefaultValue(false)]
        [Description("Stabilisce se utilizzare lo stile riempimento per la linea.")]
        public Boolean UsaRiempimento {
            get { return m_uda; }
            set {
                // Only a real change of the flag calls SegnalaStileCambiato.
                if (m_uda != value) {
                    m_uda = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Linea")]
        [Description("Stile riempimento della linea.")]
        public CadDatiTinta Riempimento {
            get { return m_dar; }
            set {
                // This follows the same rule as Tratto: a different instance is always stored,
                // rebound to this style and signalled.
                if (!Object.ReferenceEquals(m_dar, value) || !Object.Equals(m_dar, value)) {
                    m_dar = value;
                    m_dar.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        #endregion
    }
}
