/*
 * Holds the fill style of a hatch: one fill data object and a flag exposed as UsaRiempimento. The
 * constructor or the serialization constructor provides the data object, linked back to this style
 * through its Stile property, and the setters call SegnalaStileCambiato only on a detected change.
 * Clone gives the copy its own fill data, and Equals compares the flag and the data after the base
 * comparison.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace MideVan {
    /// <summary>
    /// Contiene le definizioni di stile per i retini.
    /// </summary>
    [Serializable()]
    public sealed class CadStileRetino : CadStile {
        #region Membri
        private CadDatiTinta m_dar = null;
        private Boolean m_uda = false;
        #endregion

        #region Costruttori
        public CadStileRetino() : this(string.Empty, -1, true, true) { }
        /// <summary>
        /// Creates the fill data owned by this instance, so a new style never starts with a null
        /// Riempimento.
        /// </summary>
        internal CadStileRetino(String nome, Int32 ind, Boolean vis, Boolean pro) : base(nome, ind, vis, pro) {
            m_uda = false;
            m_dar = new CadDatiTinta(this);
        }
        #endregion

        #region Serializzazione
        /// <summary>
        /// Keys must match those written in AddObjectData; a missing key makes loading throw
        /// SerializationException.
        /// </summary>
        protected CadStileRetino(SerializationInfo info, StreamingContext context) : base(info, context) {
            m_uda = info.GetBoolean("UsaDatiStileArea");
            m_dar = (CadDatiTinta)info.GetValue("DatiStileArea", typeof(CadDatiTinta));
        }
        protected override void AddObjectData(SerializationInfo info, StreamingContext context) {
            info.AddValue("UsaDatiStileArea", m_uda);
            info.AddValue("DatiStileArea", m_dar, typeof(CadDatiTinta));
        }
        #endregion

        #region Proprietà
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal override CadStile.TipologiaStile StileTipo {
            get { return CadStile.TipologiaStile.Retino; }
        }
        #endregion

        #region Metodi
        /// <summary>
        /// Without cloning m_dar the copy would share the original's fill data, whose Stile would
        /// still point at the original.
        /// </summary>
        internal override CadStile Clone() {
            CadStileRetino res = (CadStileRetino)this.MemberwiseClone();
            // Reistanzia links e stili
            res.m_dar = this.m_dar.Clone(); res.m_dar.Stile = res;
            return res;
        }
        public override bool Equals(object obj) {
            // Parent
            if (!base.Equals(obj)) return false;

            // Check
            if (obj == null) return false;
            if (!(obj is CadStileRetino)) return false;

            // Cast
            CadStileRetino comp = (CadStileRetino)obj;

            // Controllo
            if (m_uda != comp.m_uda) return false;
            if (!Object.Equals(m_dar, comp.m_dar)) return false;
            return true;
        }
        #endregion

        #region Proprietà generali
        [Category("MideVan - Retino")]
        [DefaultValue(false)]
        [Description("Stabilisce se utilizzare lo stile riempimento.")]
        public Boolean UsaRiempimento {
            get { return m_uda; }
            set {
                if (m_uda != value) {
                    m_uda = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Description("Stile riempimento.")]
        [Category("MideVan - Retino")]
        public CadDatiTinta Riempimento {
            get { return m_dar; }
            set {
                // Any different instance counts as a change, even one equal in value; the new data
                // is re-owned before SegnalaStileCambiato is called.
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
