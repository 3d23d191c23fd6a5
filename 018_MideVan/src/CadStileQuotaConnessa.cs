/*
 * Holds the drawing style of a connected dimension: stroke and fill data for the dimension line,
 * glyph, fill, background and border data for its text, stroke and fill data for the extension
 * lines, and scalar settings for text offset, text-only drawing, decimals, tick size and shape,
 * and extension distance and maximum length. The data objects are created by the constructor or
 * read back by the serialization constructor, and each is linked back to this style through its
 * Stile property. A setter calls SegnalaStileCambiato only when it detects a change. Clone
 * deep-copies the data objects and re-links them to the copy, and Equals compares every field
 * after the base comparison.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace MideVan {
    /// <summary>
    /// Contiene le definizioni di stile per le quote connesse.
    /// </summary>
    [Serializable()]
    public sealed class CadStileQuotaConnessa : CadStile {
        #region Membri
        /// <summary>
        /// Line group: stroke data, a flag exposed as UsaRiempimentoLinea, and fill data; the
        /// extension group below repeats the same trio.
        /// </summary>
        private CadDatiTratto m_litr = null;
        private Boolean m_liua = false;
        private CadDatiTinta m_lida = null;

        /// <summary>
        /// Text group: glyph data, then flag/data pairs exposed as
        /// UsaRiempimentoTesto/RiempimentoTesto and UsaSfondoTesto/RiempimentoSfondoTesto, and the
        /// UsaBordoTesto flag, which goes with both a stroke and a fill object.
        /// </summary>
        private CadDatiGlifo m_tedt = null;
        private Boolean m_teur = false;
        private CadDatiTinta m_tert = null;
        private Boolean m_teus = false;
        private CadDatiTinta m_teds = null;
        private Boolean m_teub = false;
        private CadDatiTratto m_tedbt = null;
        private CadDatiTinta m_tedbs = null;

        private CadDatiTratto m_estr = null;
        private Boolean m_esua = false;
        private CadDatiTinta m_esda = null;

        /// <summary>
        /// Scalar settings; these initial values match the constructor and the DefaultValue
        /// attributes on their properties, which the designer uses to decide whether a value counts
        /// as modified, so a changed default must be updated in all three places.
        /// </summary>
        private Single m_dtl = 0f;
        private Boolean m_dst = false;
        private Byte m_tand = 2;
        private Single m_dpe = 2f;
        private Single m_lme = 40f;
        private Single m_dta = 2f;

        /// <summary>
        /// The tick shape has no DefaultValue attribute; ShouldSerializeStileTacche and
        /// ResetStileTacche play that role for the designer.
        /// </summary>
        private Cad.TipoTacca m_tta = Cad.TipoTacca.Verticale;
        #endregion

        #region Costruttori
        /// <summary>
        /// Public parameterless constructor, delegating to the internal one with an empty name,
        /// index -1 and both flags true.
        /// </summary>
        public CadStileQuotaConnessa() : this(string.Empty, -1, true, true) { }
        /// <summary>
        /// Creates every data object with this instance as owner, so a freshly built style holds no
        /// null data references; the scalar assignments repeat the field initializers.
        /// </summary>
        internal CadStileQuotaConnessa(string nome, int ind, Boolean vis, Boolean pro) : base(nome, ind, vis, pro) {
            m_litr = new CadDatiTratto(this, 0.2f);
            m_liua = false;
            m_lida = new CadDatiTinta(this);

            m_tedt = new CadDatiGlifo(this, "Arial", 4f);
            m_teur = false;
            m_tert = new CadDatiTinta(this);
            m_teus = false;
            m_teds = new CadDatiTinta(this);
            m_teub = false;
            m_tedbt = new CadDatiTratto(this, 0.2f);
            m_tedbs = new CadDatiTinta(this);

            m_estr = new CadDatiTratto(this, 0.1f);
            m_esua = false;
            m_esda = new CadDatiTinta(this);

            m_dtl = 0f;
            m_dst = false;
            m_dta = 2f;
            m_tta = Cad.TipoTacca.Verticale;
            m_tand = 2;
            m_dpe = 2f;
            m_lme = 40f;
        }
        #endregion

        #region Serializzazione
        /// <summary>
        /// Rebuilds the style from serialized data; each key must match the one written in
        /// AddObjectData, because GetValue and the typed getters throw SerializationException when
        /// a key is missing, so renaming a key breaks loading of previously saved styles.
        /// </summary>
        protected CadStileQuotaConnessa(SerializationInfo info, StreamingContext context) : base(info, context) {
            m_litr = (CadDatiTratto)info.GetValue("LinDatiStileLinea", typeof(CadDatiTratto));
            m_liua = info.GetBoolean("LinUsaDatiArea");
            m_lida = (CadDatiTinta)info.GetValue("LinDatiStileArea", typeof(CadDatiTinta));

            m_tedt = (CadDatiGlifo)info.GetValue("TesDatiStileTesto", typeof(CadDatiGlifo));
            m_teur = info.GetBoolean("TesUsaDatiAreaTesto");
            m_tert = (CadDatiTinta)info.GetValue("TesDatiAreaTesto", typeof(CadDatiTinta));
            m_teus = info.GetBoolean("TesUsaSfondo");
            m_teds = (CadDatiTinta)info.GetValue("TesDatiSfondo", typeof(CadDatiTinta));
            m_teub = info.GetBoolean("TesUsaBordo");
            m_tedbt = (CadDatiTratto)info.GetValue("TesDatiBordoLinea", typeof(CadDatiTratto));
            m_tedbs = (CadDatiTinta)info.GetValue("TesDatiBordoArea", typeof(CadDatiTinta));

            m_estr = (CadDatiTratto)info.GetValue("EstDatiStileLinea", typeof(CadDatiTratto));
            m_esua = info.GetBoolean("EstUsaDatiArea");
            m_esda = (CadDatiTinta)info.GetValue("EstDatiStileArea", typeof(CadDatiTinta));

            m_dtl = info.GetSingle("DistanzaTestoLinea");
            m_dst = info.GetBoolean("DisegnaSoloTesto");
            m_dta = info.GetSingle("DimensioniTacca");
            // The enum is read with GetValue and an explicit type, then cast back, mirroring the
            // typed AddValue call used when writing it.
            m_tta = (Cad.TipoTacca)info.GetValue("StileTacca", typeof(Cad.TipoTacca));
            m_tand = info.GetByte("NumeroDecimali");
            m_dpe = info.GetSingle("DistanzaEstensione");
            m_lme = info.GetSingle("LunghezzaMaxEstensione");
        }
        /// <summary>
        /// Writes the same keys the serialization constructor reads; a new field needs an entry
        /// both here and there, and also in Equals, and in Clone when it is a data object.
        /// </summary>
        protected override void AddObjectData(SerializationInfo info, StreamingContext context) {
            info.AddValue("LinDatiStileLinea", m_litr, typeof(CadDatiTratto));
            info.AddValue("LinUsaDatiArea", m_liua);
            info.AddValue("LinDatiStileArea", m_lida, typeof(CadDatiTinta));
            info.AddValue("TesDatiStileTesto", m_tedt, typeof(CadDatiGlifo));
            info.AddValue("TesUsaDatiAreaTesto", m_teur);
            info.AddValue("TesDatiAreaTesto", m_tert, typeof(CadDatiTinta));
            info.AddValue("TesUsaSfondo", m_teus);
            info.AddValue("TesDatiSfondo", m_teds, typeof(CadDatiTinta));
            info.AddValue("TesUsaBordo", m_teub);
            info.AddValue("TesDatiBordoLinea", m_tedbt, typeof(CadDatiTratto));
            info.AddValue("TesDatiBordoArea", m_tedbs, typeof(CadDatiTinta));
            info.AddValue("EstDatiStileLinea", m_estr, typeof(CadDatiTratto));
            info.AddValue("EstUsaDatiArea", m_esua);
            info.AddValue("EstDatiStileArea", m_esda, typeof(CadDatiTinta));

            info.AddValue("DistanzaTestoLinea", m_dtl);
            info.AddValue("DisegnaSoloTesto", m_dst);
            info.AddValue("DimensioniTacca", m_dta);
            info.AddValue("StileTacca", m_tta, typeof(Cad.TipoTacca));
            info.AddValue("NumeroDecimali", m_tand);
            info.AddValue("DistanzaEstensione", m_dpe);
            info.AddValue("LunghezzaMaxEstensione", m_lme);
        }
        #endregion

        #region Proprietà
        /// <summary>
        /// Hidden from the property grid and from designer code generation.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal override CadStile.TipologiaStile StileTipo {
            // Constant for every instance, identifying this kind of style to code that works with
            // the base type.
            get { return CadStile.TipologiaStile.QuotaConnessa; }
        }
        #endregion

        #region Metodi
        /// <summary>
        /// MemberwiseClone copies the scalar fields but leaves the copy sharing the original's data
        /// objects, so each of the eight data objects is cloned and its Stile pointed at the copy;
        /// without this, editing the copy's line, text or extension data would alter the original,
        /// and the data's Stile would still name the original.
        /// </summary>
        internal override CadStile Clone() {
            CadStileQuotaConnessa res = (CadStileQuotaConnessa)this.MemberwiseClone();

            // Reistanzia links e stili
            res.m_litr = this.m_litr.Clone(); res.m_litr.Stile = res;
            res.m_lida = this.m_lida.Clone(); res.m_lida.Stile = res;

            res.m_tedt = this.m_tedt.Clone(); res.m_tedt.Stile = res;
            res.m_tert = this.m_tert.Clone(); res.m_tert.Stile = res;
            res.m_teds = this.m_teds.Clone(); res.m_teds.Stile = res;
            res.m_tedbt = this.m_tedbt.Clone(); res.m_tedbt.Stile = res;
            res.m_tedbs = this.m_tedbs.Clone(); res.m_tedbs.Stile = res;

            res.m_estr = this.m_estr.Clone(); res.m_estr.Stile = res;
            res.m_esda = this.m_esda.Clone(); res.m_esda.Stile = res;
            return res;
        }
        /// <summary>
        /// Runs the base comparison first, then requires the same runtime type and compares every
        /// field; Object.Equals treats two null data objects as equal and otherwise uses the data
        /// object's own Equals. Floats are compared exactly, so 2f and 2.01f for DimensioniTacche
        /// make the styles unequal.
        /// </summary>
        public override bool Equals(object obj) {
            // Parent
            if (!base.Equals(obj)) return false;

            // Check
            if (obj == null) return false;
            if (!(obj is CadStileQuotaConnessa)) return false;

            // Cast
            CadStileQuotaConnessa comp = (CadStileQuotaConnessa)obj;

            // Linea
            if (!Object.Equals(m_litr, comp.m_litr)) return false;
            if (m_liua != comp.m_liua) return false;
            if (!Object.Equals(m_lida, comp.m_lida)) return false;

            // Testo
            if (!Object.Equals(m_tedt, comp.m_tedt)) return false;
            if (m_teur != comp.m_teur) return false;
            if (!Object.Equals(m_tert, comp.m_tert)) return false;
            if (m_teus != comp.m_teus) return false;
            if (!Object.Equals(m_teds, comp.m_teds)) return false;
            if (m_teub != comp.m_teub) return false;
            if (!Object.Equals(m_tedbt, comp.m_tedbt)) return false;
            if (!Object.Equals(m_tedbs, comp.m_tedbs)) return false;

            // linee Estensione
            if (!Object.Equals(m_estr, comp.m_estr)) return false;
            if (m_esua != comp.m_esua) return false;
            if (!Object.Equals(m_esda, comp.m_esda)) return false;

            // altri
            if (m_dtl != comp.m_dtl) return false;
            if (m_dst != comp.m_dst) return false;
            if (m_dta != comp.m_dta) return false;
            if (m_tta != comp.m_tta) return false;
            if (m_tand != comp.m_tand) return false;
            if (m_dpe != comp.m_dpe) return false;
            if (m_lme != comp.m_lme) return false;
            return true;
        }
        #endregion

        #region Proprietà generali
        /// <summary>
        /// Dati riguardanti le linee della quota.
        /// </summary>
        [Category("MideVan - Linea")]
        [Description("Stile tratto per la linea della quota.")]
        public CadDatiTratto Linea {
            // Returns the stored instance itself, so changing its members directly goes through
            // the data object rather than through this setter.
            get { return m_litr; }
            set {
                // The test passes for any different instance, even one equal in value to the
                // current data, and fails only when the same instance, equal to itself, is
                // assigned again; the new object is then made to point back to this style through
                // Stile before SegnalaStileCambiato is called. The other data setters below use
                // the same test and order.
                if (!Object.ReferenceEquals(m_litr, value) || !Object.Equals(m_litr, value)) {
                    m_litr = value;
                    m_litr.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Description("Stabilisce se utilizzare lo stile riempimento per la linea della quota.")]
        [Category("MideVan - Linea")]
        [DefaultValue(false)]
        public Boolean UsaRiempimentoLinea {
            // Flag setters call SegnalaStileCambiato only when the value actually flips, so
            // assigning the current value is silent.
            get { return m_liua; }
            set {
                if (m_liua != value) {
                    m_liua = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Linea")]
        [Description("Stile riempimento per la linea della quota.")]
        public CadDatiTinta RiempimentoLinea {
            get { return m_lida; }
            set {
                // Same reference-or-value test and re-owning as Linea, here for the line fill
                // data.
                if (!Object.ReferenceEquals(m_lida, value) || !Object.Equals(m_lida, value)) {
                    m_lida = value;
                    m_lida.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }

        /// <summary>
        /// Dati riguardanti il testo della quota.
        /// </summary>
        [Category("MideVan - Testo")]
        [Description("Stile testo.")]
        public CadDatiGlifo Testo {
            get { return m_tedt; }
            set {
                // The new glyph data is re-owned through Stile just like the stroke and fill
                // objects.
                if (!Object.ReferenceEquals(m_tedt, value) || !Object.Equals(m_tedt, value)) {
                    m_tedt = value;
                    m_tedt.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [DefaultValue(false)]
        [Description("Stabilisce se utilizzare lo stile riempimento per il testo.")]
        [Category("MideVan - Testo")]
        public Boolean UsaRiempimentoTesto {
            get { return m_teur; }
            set {
                if (m_teur != value) {
                    m_teur = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [Description("Stile riempimento testo.")]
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

        /// <summary>
        /// Dati riguardanti lo sfondo del testo della quota.
        /// </summary>
        [Description("Stabilisce se attivare lo sfondo colorato per il testo.")]
        [DefaultValue(false)]
        [Category("MideVan - Sfondo Testo")]
        public Boolean UsaSfondoTesto {
            get { return m_teus; }
            set {
                if (m_teus != value) {
                    m_teus = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Sfondo Testo")]
        [Description("Stile riempimento sfondo per il testo.")]
        public CadDatiTinta RiempimentoSfondoTesto {
            get { return m_teds; }
            set {
                if (!Object.ReferenceEquals(m_teds, value) || !Object.Equals(m_teds, value)) {
                    m_teds = value;
                    m_teds.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }

        /// <summary>
        /// Dati riguardanti il bordo del testo della quota.
        /// </summary>
        [DefaultValue(false)]
        [Category("MideVan - Bordo Testo")]
        [Description("Stabilisce se attivare il bordo colorato per il testo.")]
        public Boolean UsaBordoTesto {
            get { return m_teub; }
            set {
                if (m_teub != value) {
                    m_teub = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Bordo Testo")]
        [Description("Stile tratto bordo per il testo.")]
        public CadDatiTratto TrattoBordoTesto {
            get { return m_tedbt; }
            set {
                // Border stroke and border fill have separate setters, so replacing both calls
                // SegnalaStileCambiato twice.
                if (!Object.ReferenceEquals(m_tedbt, value) || !Object.Equals(m_tedbt, value)) {
                    m_tedbt = value;
                    m_tedbt.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Bordo Testo")]
        [Description("Stile riempimento bordo per il testo.")]
        public CadDatiTinta RiempimentoBordoTesto {
            get { return m_tedbs; }
            set {
                if (!Object.ReferenceEquals(m_tedbs, value) || !Object.Equals(m_tedbs, value)) {
                    m_tedbs = value;
                    m_tedbs.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }

        /// <summary>
        /// Dati riguardanti le estensioni della quota.
        /// </summary>
        [Category("MideVan - Estensione")]
        [Description("Stile tratto per le linee di estensione della quota.")]
        public CadDatiTratto Estensione {
            get { return m_estr; }
            set {
                // Extension stroke data, replaced with the same change test and re-owning as
                // Linea.
                if (!Object.ReferenceEquals(m_estr, value) || !Object.Equals(m_estr, value)) {
                    m_estr = value;
                    m_estr.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Description("Stabilisce se utilizzare lo stile riempimento per le linee di estensione della quota.")]
        [Category("MideVan - Estensione")]
        [DefaultValue(false)]
        public Boolean UsaRiempimentoEstensione {
            get { return m_esua; }
            set {
                if (m_esua != value) {
                    m_esua = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Estensione")]
        [Description("Stile riempimento per le linee di estensione della quota.")]
        public CadDatiTinta RiempimentoEstensione {
            get { return m_esda; }
            set {
                if (!Object.ReferenceEquals(m_esda, value) || !Object.Equals(m_esda, value)) {
                    m_esda = value;
                    m_esda.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }

        /// <summary>
        /// Altri dati della quota.
        /// </summary>
        [Category("MideVan - Testo")]
        [Description("Distanza del testo dalla linea di quota in dimensioni stile [mm, di solito].")]
        [DefaultValue(0f)]
        public Single DistanzaTestoLinea {
            // Measured in the style unit named in the description; any float difference, however
            // small, triggers SegnalaStileCambiato, and no range check is made, so a negative
            // value is stored as given.
            get { return m_dtl; }
            set {
                if (m_dtl != value) {
                    m_dtl = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Description("Stabilisce se deve essere disegnato solo il testo della quota.")]
        [DefaultValue(false)]
        [Category("MideVan - Testo")]
        public Boolean DisegnaSoloTesto {
            // Only stores and reports the flag; how it affects drawing lies with the code that
            // reads this property.
            get { return m_dst; }
            set {
                if (m_dst != value) {
                    m_dst = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [Description("Numero di cifre decimali per il testo.")]
        [DefaultValue((Byte)2)]
        public Byte NumeroDecimali {
            // The Byte type limits the count to 0–255, with no further check here;
            // DefaultValue((Byte)2) must stay a Byte so the designer compares it with the
            // property's type.
            get { return m_tand; }
            set {
                if (m_tand != value) {
                    m_tand = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Tacche")]
        [DefaultValue(2f)]
        [Description("Dimensioni della punta delle tacche in dimensioni stile [mm, di solito].")]
        public Single DimensioniTacche {
            // Same exact-change rule as the other floats; the default 2f matches both the field
            // initializer and the constructor.
            get { return m_dta; }
            set {
                if (m_dta != value) {
                    m_dta = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Description("Stile della punta della tacca.")]
        [Category("MideVan - Tacche")]
        public Cad.TipoTacca StileTacche {
            get { return m_tta; }
            set {
                if (m_tta != value) {
                    m_tta = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        /// <summary>
        /// Writes the field directly, bypassing the setter's change test and its
        /// SegnalaStileCambiato call.
        /// </summary>
        internal void ResetStileTacche() {
            m_tta = Cad.TipoTacca.Verticale;
        }
        /// <summary>
        /// Follows the ComponentModel ShouldSerialize naming pattern: it returns true only for a
        /// shape other than Verticale, so for example any other TipoTacca value is persisted by the
        /// designer and shown as modified.
        /// </summary>
        internal Boolean ShouldSerializeStileTacche() {
            return (m_tta != Cad.TipoTacca.Verticale);
        }
        [Description("Distanza dal punto quotato per le linee di estensione in dimensioni stile [mm, di solito].")]
        [Category("MideVan - Estensione")]
        [DefaultValue(2f)]
        public Single DistanzaEstensione {
            // Distance from the dimensioned point in style units, default 2f, stored without range
            // check.
            get { return m_dpe; }
            set {
                if (m_dpe != value) {
                    m_dpe = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [DefaultValue(40f)]
        [Category("MideVan - Estensione")]
        [Description("Lunghezza massima delle linee di estensione in dimensioni stile [mm, di solito].")]
        public Single LunghezzaMaxEstensione {
            // Maximum extension-line length in style units, default 40f; nothing here checks it
            // against DistanzaEstensione.
            get { return m_lme; }
            set {
                if (m_lme != value) {
                    m_lme = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        #endregion
    }
}
