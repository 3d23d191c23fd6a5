/*
 * Holds the style for graduated scales: one stroke data object for the line and one glyph data
 * object for the text. It follows the same ownership pattern as the other styles. The constructor,
 * Clone and both setters make this instance the Stile of the data, and a setter that stores a
 * value announces it through SegnalaStileCambiato. Serialization adds only two keys after the
 * common CadStile fields.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace MideVan {
    /// <summary>
    /// Contiene le definizioni di stile per le scale graduate.
    /// </summary>
    [Serializable()]
    public sealed class CadStileScalaGraduata : CadStile {
        #region Membri
        private CadDatiTratto m_litr;
        private CadDatiGlifo m_tedt;
        #endregion

        #region Costruttori
        public CadStileScalaGraduata() : this(string.Empty, -1, true, true) { }
        internal CadStileScalaGraduata(String nome, Int32 ind, Boolean vis, Boolean pro) : base(nome, ind, vis, pro) {
            // The defaults use 0.2 for the stroke and "Arial" with 4 for the glyph, the same
            // values as the dimension style.
            m_litr = new CadDatiTratto(this, 0.2f);
            m_tedt = new CadDatiGlifo(this, "Arial", 4f);
        }
        #endregion

        #region Serializzazione
        /// <summary>
        /// Reads the same two keys that AddObjectData writes; they are spelled exactly as in the
        /// dimension style.
        /// </summary>
        protected CadStileScalaGraduata(SerializationInfo info, StreamingContext context) : base(info, context) {
            m_litr = (CadDatiTratto)info.GetValue("LinDatiStileLinea", typeof(CadDatiTratto));
            m_tedt = (CadDatiGlifo)info.GetValue("TesDatiStileTesto", typeof(CadDatiGlifo));
        }
        protected override void AddObjectData(SerializationInfo info, StreamingContext context) {
            info.AddValue("LinDatiStileLinea", m_litr, typeof(CadDatiTratto));
            info.AddValue("TesDatiStileTesto", m_tedt, typeof(CadDatiGlifo));
        }
        #endregion

        #region Proprietà
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal override CadStile.TipologiaStile StileTipo {
            get { return CadStile.TipologiaStile.ScalaGraduata; }
        }
        #endregion

        #region Metodi
        /// <summary>
        /// There are no value-type fields of its own, so after MemberwiseClone only the two data
        /// references need replacing.
        /// </summary>
        internal override CadStile Clone() {
            // I dati sono clonati e riassegnati alla copia, così i due stili non condividono nulla.
            CadStileScalaGraduata res = (CadStileScalaGraduata)this.MemberwiseClone();
            res.m_litr = this.m_litr.Clone(); res.m_litr.Stile = res;
            res.m_tedt = this.m_tedt.Clone(); res.m_tedt.Stile = res;
            return res;
        }
        /// <summary>
        /// Besides the base fields, equality depends only on the two data objects, compared with
        /// the static Object.Equals.
        /// </summary>
        public override bool Equals(object obj) {
            if (!base.Equals(obj)) return false;
            CadStileScalaGraduata comp = obj as CadStileScalaGraduata;
            if (comp is null) return false;
            if (!Object.Equals(m_litr, comp.m_litr)) return false;
            if (!Object.Equals(m_tedt, comp.m_tedt)) return false;
            return true;
        }
        /// <summary>
        /// Returns the base name hash, which stays consistent with Equals because equal styles have
        /// the same name.
        /// </summary>
        public override int GetHashCode() {
            return base.GetHashCode();
        }
        #endregion

        #region Proprietà generali
        [Category("MideVan - Linea")]
        [Description("Stile tratto della scala.")]
        public CadDatiTratto Linea {
            get { return m_litr; }
            set {
                // The same instance assigned again is ignored. Any other instance is stored, made
                // owned by this style and announced.
                if (!Object.ReferenceEquals(m_litr, value) || !Object.Equals(m_litr, value)) {
                    m_litr = value;
                    m_litr.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [Description("Stile testo della scala.")]
        public CadDatiGlifo Testo {
            get { return m_tedt; }
            set {
                // Replacing the glyph works the same way as Linea; the incoming data is not
                // checked.
                if (!Object.ReferenceEquals(m_tedt, value) || !Object.Equals(m_tedt, value)) {
                    m_tedt = value;
                    m_tedt.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        #endregion
    }
}
