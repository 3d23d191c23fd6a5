/*
 * Holds the style for text: glyph data, text fill, and background and border, each behind a
 * switch. The constructor, Clone and the data setters make this instance the owner, through Stile,
 * of every data object. Each effective change is reported through SegnalaStileCambiato. Its
 * serialization keys have no group prefix, so they are separate from the Tes-prefixed keys the
 * dimension style uses for the same kinds of fields.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace MideVan {
    /// <summary>
    /// Contiene le definizioni di stile per i testi.
    /// </summary>
    [Serializable()]
    public sealed class CadStileTesto : CadStile {
        #region Membri
        /// <summary>
        /// Glyph and text fill, then the background switch with its fill, then the border switch
        /// with the border stroke and fill.
        /// </summary>
        private CadDatiGlifo m_tedt;
        private CadDatiTinta m_tert;
        private Boolean m_teus;
        private CadDatiTinta m_teds;
        private Boolean m_teub;
        private CadDatiTratto m_tedbt;
        private CadDatiTinta m_tedbs;
        #endregion

        #region Costruttori
        /// <summary>
        /// Gives an unnamed style with index -1 that is visible and protected.
        /// </summary>
        public CadStileTesto() : this(string.Empty, -1, true, true) { }
        internal CadStileTesto(String nome, Int32 ind, Boolean vis, Boolean pro) : base(nome, ind, vis, pro) {
            // The glyph default is built from "Arial" and 4 and the border stroke from 0.2; both
            // switches start false.
            m_tedt = new CadDatiGlifo(this, "Arial", 4f);
            m_tert = new CadDatiTinta(this);
            m_teus = false;
            m_teds = new CadDatiTinta(this);
            m_teub = false;
            m_tedbt = new CadDatiTratto(this, 0.2f);
            m_tedbs = new CadDatiTinta(this);
        }
        #endregion

        #region Serializzazione
        /// <summary>
        /// After the base constructor restores the common fields, each field is read by name. A key
        /// that is missing from the stored data throws SerializationException.
        /// </summary>
        protected CadStileTesto(SerializationInfo info, StreamingContext context) : base(info, context) {
            m_tedt = (CadDatiGlifo)info.GetValue("DatiStileTesto", typeof(CadDatiGlifo));
            m_tert = (CadDatiTinta)info.GetValue("DatiAreaTesto", typeof(CadDatiTinta));
            m_teus = info.GetBoolean("UsaSfondo");
            m_teds = (CadDatiTinta)info.GetValue("DatiSfondo", typeof(CadDatiTinta));
            m_teub = info.GetBoolean("UsaBordo");
            m_tedbt = (CadDatiTratto)info.GetValue("DatiBordoLinea", typeof(CadDatiTratto));
            m_tedbs = (CadDatiTinta)info.GetValue("DatiBordoArea", typeof(CadDatiTinta));
        }
        /// <summary>
        /// Writes the keys DatiStileTesto through DatiBordoArea, which must stay identical to the
        /// ones the constructor above reads.
        /// </summary>
        protected override void AddObjectData(SerializationInfo info, StreamingContext context) {
            info.AddValue("DatiStileTesto", m_tedt, typeof(CadDatiGlifo));
            info.AddValue("DatiAreaTesto", m_tert, typeof(CadDatiTinta));
            info.AddValue("UsaSfondo", m_teus);
            info.AddValue("DatiSfondo", m_teds, typeof(CadDatiTinta));
            info.AddValue("UsaBordo", m_teub);
            info.AddValue("DatiBordoLinea", m_tedbt, typeof(CadDatiTratto));
            info.AddValue("DatiBordoArea", m_tedbs, typeof(CadDatiTinta));
        }
        #endregion

        #region Proprietà
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal override CadStile.TipologiaStile StileTipo {
            // Marks instances of this class as TipologiaStile.Testo.
            get { return CadStile.TipologiaStile.Testo; }
        }
        #endregion

        #region Metodi
        /// <summary>
        /// Only the five data references are cloned; the two switches are already copied by value.
        /// </summary>
        internal override CadStile Clone() {
            // I dati sono clonati e riassegnati alla copia, così i due stili non condividono nulla.
            CadStileTesto res = (CadStileTesto)this.MemberwiseClone();
            res.m_tedt = this.m_tedt.Clone(); res.m_tedt.Stile = res;
            res.m_tert = this.m_tert.Clone(); res.m_tert.Stile = res;
            res.m_teds = this.m_teds.Clone(); res.m_teds.Stile = res;
            res.m_tedbt = this.m_tedbt.Clone(); res.m_tedbt.Stile = res;
            res.m_tedbs = this.m_tedbs.Clone(); res.m_tedbs.Stile = res;
            return res;
        }
        /// <summary>
        /// Compares the five data objects with Object.Equals and the two switches directly, after
        /// the base check on type, name, visibility, protection and units.
        /// </summary>
        public override bool Equals(object obj) {
            if (!base.Equals(obj)) return false;
            CadStileTesto comp = obj as CadStileTesto;
            if (comp is null) return false;
            if (!Object.Equals(m_tedt, comp.m_tedt)) return false;
            if (!Object.Equals(m_tert, comp.m_tert)) return false;
            if (m_teus != comp.m_teus) return false;
            if (!Object.Equals(m_teds, comp.m_teds)) return false;
            if (m_teub != comp.m_teub) return false;
            if (!Object.Equals(m_tedbt, comp.m_tedbt)) return false;
            if (!Object.Equals(m_tedbs, comp.m_tedbs)) return false;
            return true;
        }
        /// <summary>
        /// Returns the base name hash, so a change to any other setting does not change the hash.
        /// </summary>
        public override int GetHashCode() {
            return base.GetHashCode();
        }
        #endregion

        #region Proprietà generali
        [Category("MideVan - Testo")]
        [Description("Stile testo.")]
        public CadDatiGlifo Testo {
            get { return m_tedt; }
            set {
                // The setter is skipped only when the same instance is assigned again; an instance
                // that is equal by value but different still replaces the data.
                if (!Object.ReferenceEquals(m_tedt, value) || !Object.Equals(m_tedt, value)) {
                    m_tedt = value;
                    m_tedt.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [Description("Stile riempimento del testo.")]
        public CadDatiTinta RiempimentoTesto {
            get { return m_tert; }
            set {
                if (!Object.ReferenceEquals(m_tert, value) || !Object.Equals(m_tert, value)) {
                    m_tert = value;
                    m_tert.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Sfondo")]
        [DefaultValue(false)]
        [Description("Stabilisce se attivare lo sfondo colorato.")]
        public Boolean UsaSfondo {
            // Saved as UsaSfondo; turning it on or off leaves RiempimentoSfondo unchanged.
            get { return m_teus; }
            set {
                if (m_teus != value) {
                    m_teus = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Sfondo")]
        [Description("Stile riempimento dello sfondo.")]
        public CadDatiTinta RiempimentoSfondo {
            get { return m_teds; }
            set {
                // Saved under DatiSfondo; the new instance becomes owned by this style before
                // listeners are notified.
                if (!Object.ReferenceEquals(m_teds, value) || !Object.Equals(m_teds, value)) {
                    m_teds = value;
                    m_teds.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Bordo")]
        [DefaultValue(false)]
        [Description("Stabilisce se attivare il bordo.")]
        public Boolean UsaBordo {
            get { return m_teub; }
            // A single switch, saved as UsaBordo, which goes with both the border stroke and the
            // border fill.
            set {
                if (m_teub != value) {
                    m_teub = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Bordo")]
        [Description("Stile tratto del bordo.")]
        public CadDatiTratto TrattoBordo {
            get { return m_tedbt; }
            set {
                // Saved under DatiBordoLinea. It can be replaced without affecting the border
                // fill.
                if (!Object.ReferenceEquals(m_tedbt, value) || !Object.Equals(m_tedbt, value)) {
                    m_tedbt = value;
                    m_tedbt.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Bordo")]
        [Description("Stile riempimento del bordo.")]
        public CadDatiTinta RiempimentoBordo {
            get { return m_tedbs; }
            set {
                // Saved under DatiBordoArea. It is the last data object that Clone copies and
                // Equals compares.
                if (!Object.ReferenceEquals(m_tedbs, value) || !Object.Equals(m_tedbs, value)) {
                    m_tedbs = value;
                    m_tedbs.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        #endregion
    }
}
