/*
 * Holds the drawing style for dimensions: the dimension line, the text with its fill, background
 * and border, the extension lines, the arrowheads and the numeric layout. Each value starts from a
 * constructor default, from serialized data, or from a public property. The stroke, tint and glyph
 * data objects belong to the style: the constructor, Clone and every data-object setter make this
 * instance their Stile. Each setter that changes a value calls SegnalaStileCambiato from CadStile,
 * so StileCambiato subscribers hear about the change. CadStile.GetObjectData writes the common
 * fields and then AddObjectData writes the fields here, under keys that the deserialization
 * constructor reads back.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace MideVan {
    /// <summary>
    /// Contiene le definizioni di stile per le quote.
    /// </summary>
    [Serializable()]
    public sealed class CadStileQuota : CadStile {
        #region Membri
        /// <summary>
        /// Dimension line: stroke data, a switch for the fill, and the fill data. They are exposed
        /// as Linea, UsaRiempimentoLinea and RiempimentoLinea.
        /// </summary>
        private CadDatiTratto m_litr;
        private Boolean m_liua;
        private CadDatiTinta m_lida;
        /// <summary>
        /// Text glyph data, followed by switch-and-data pairs for the text fill and the background;
        /// m_teub is the border switch that goes with stroke m_tedbt and fill m_tedbs.
        /// </summary>
        private CadDatiGlifo m_tedt;
        private Boolean m_teur;
        private CadDatiTinta m_tert;
        private Boolean m_teus;
        private CadDatiTinta m_teds;
        private Boolean m_teub;
        private CadDatiTratto m_tedbt;
        private CadDatiTinta m_tedbs;
        /// <summary>
        /// Extension lines: stroke data, fill switch and fill data, in the same pattern as the
        /// dimension line fields.
        /// </summary>
        private CadDatiTratto m_estr;
        private Boolean m_esua;
        private CadDatiTinta m_esda;
        /// <summary>
        /// Text distance, text-only flag, fit-text flag and decimal count. They are read and
        /// written only through DistanzaTestoLinea, DisegnaSoloTesto, AdattaTesto and
        /// NumeroDecimali.
        /// </summary>
        private Single m_dtl;
        private Boolean m_dst;
        private Boolean m_atd;
        private Byte m_tand;
        /// <summary>
        /// Arrowhead size and type, extension offset and maximum extension length, exposed by the
        /// four properties at the end of the class.
        /// </summary>
        private Single m_dpf;
        private Cad.TipoPuntaFreccia m_tpf;
        private Single m_dpe;
        private Single m_lme;
        #endregion

        #region Costruttori
        /// <summary>
        /// Gives an unnamed style with index -1 that is visible and protected, the same state as
        /// the CadStile field initialisers.
        /// </summary>
        public CadStileQuota() : this(string.Empty, -1, true, true) { }
        internal CadStileQuota(String nome, Int32 ind, Boolean vis, Boolean pro) : base(nome, ind, vis, pro) {
            // Every data object gets this instance as its owner when it is created. The numeric
            // arguments are passed straight to the data constructors: 0.2 for the line and the
            // text border, 0.1 for the extension lines, and "Arial" with 4 for the glyph.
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
            // These starting values must match the DefaultValue attributes further down (0, false,
            // true, 2, 2, 2, 40). If they differ, a property grid shows a new style as already
            // changed and Reset sets a different value.
            m_dtl = 0f;
            m_dst = false;
            m_atd = true;
            m_tand = 2;
            m_dpf = 2f;
            m_tpf = Cad.TipoPuntaFreccia.FrecciaPiena;
            m_dpe = 2f;
            m_lme = 40f;
        }
        #endregion

        #region Serializzazione
        /// <summary>
        /// The base constructor first restores name, index, visibility, protection and units, then
        /// each field here is read by the key AddObjectData wrote. SerializationInfo looks values
        /// up by name, so order is free, but a renamed or missing key throws
        /// SerializationException.
        /// </summary>
        protected CadStileQuota(SerializationInfo info, StreamingContext context) : base(info, context) {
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
            m_atd = info.GetBoolean("AdattaTesto");
            m_tand = info.GetByte("NumeroDecimali");
            m_dpf = info.GetSingle("DimensioniPuntaFreccia");
            // The enum is stored as a typed object, so it is read back with GetValue and its type
            // and then cast, not read with a primitive getter.
            m_tpf = (Cad.TipoPuntaFreccia)info.GetValue("StilePuntaFreccia", typeof(Cad.TipoPuntaFreccia));
            m_dpe = info.GetSingle("DistanzaEstensione");
            m_lme = info.GetSingle("LunghezzaMaxEstensione");
        }
        /// <summary>
        /// CadStile.GetObjectData calls this after writing the common fields. Every key here must
        /// match one read in the constructor above, or existing saved styles will no longer load.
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
            info.AddValue("AdattaTesto", m_atd);
            info.AddValue("NumeroDecimali", m_tand);
            info.AddValue("DimensioniPuntaFreccia", m_dpf);
            info.AddValue("StilePuntaFreccia", m_tpf, typeof(Cad.TipoPuntaFreccia));
            info.AddValue("DistanzaEstensione", m_dpe);
            info.AddValue("LunghezzaMaxEstensione", m_lme);
        }
        #endregion

        #region Proprietà
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal override CadStile.TipologiaStile StileTipo {
            // Marks instances of this class as TipologiaStile.Quota; QuotaConnessa is a different
            // value of the enumeration and is not returned here.
            get { return CadStile.TipologiaStile.Quota; }
        }
        #endregion

        #region Metodi
        /// <summary>
        /// MemberwiseClone already copies every Boolean, Single, Byte and enum field by value. So
        /// only the nine data-object references need the clone-and-reassign treatment below.
        /// </summary>
        internal override CadStile Clone() {
            // I dati sono clonati e riassegnati alla copia, così i due stili non condividono nulla.
            CadStileQuota res = (CadStileQuota)this.MemberwiseClone();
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
        /// Two styles are equal when the base fields agree (type, name, visibility, protection,
        /// units, but not the index) and then every field here agrees. Data objects go through the
        /// static Object.Equals, so two nulls count as equal and distinct instances match only if
        /// their own Equals says so.
        /// </summary>
        public override bool Equals(object obj) {
            if (!base.Equals(obj)) return false;
            CadStileQuota comp = obj as CadStileQuota;
            // The base check already requires the same runtime type, so this cast succeeds
            // whenever execution gets here; the null test only protects the cast.
            if (comp is null) return false;
            if (!Object.Equals(m_litr, comp.m_litr)) return false;
            if (m_liua != comp.m_liua) return false;
            if (!Object.Equals(m_lida, comp.m_lida)) return false;
            if (!Object.Equals(m_tedt, comp.m_tedt)) return false;
            if (m_teur != comp.m_teur) return false;
            if (!Object.Equals(m_tert, comp.m_tert)) return false;
            if (m_teus != comp.m_teus) return false;
            if (!Object.Equals(m_teds, comp.m_teds)) return false;
            if (m_teub != comp.m_teub) return false;
            if (!Object.Equals(m_tedbt, comp.m_tedbt)) return false;
            if (!Object.Equals(m_tedbs, comp.m_tedbs)) return false;
            if (!Object.Equals(m_estr, comp.m_estr)) return false;
            if (m_esua != comp.m_esua) return false;
            if (!Object.Equals(m_esda, comp.m_esda)) return false;
            // Singles are compared exactly, with no tolerance: 2f against 2.0000002f makes the
            // styles unequal.
            if (m_dtl != comp.m_dtl) return false;
            if (m_dst != comp.m_dst) return false;
            if (m_atd != comp.m_atd) return false;
            if (m_tand != comp.m_tand) return false;
            if (m_dpf != comp.m_dpf) return false;
            if (m_tpf != comp.m_tpf) return false;
            if (m_dpe != comp.m_dpe) return false;
            if (m_lme != comp.m_lme) return false;
            return true;
        }
        /// <summary>
        /// Hashes only the name, which Equals also requires to match, so equal styles always hash
        /// alike; styles that differ only in other settings share a hash.
        /// </summary>
        public override int GetHashCode() {
            return base.GetHashCode();
        }
        #endregion

        #region Proprietà generali
        [Category("MideVan - Linea")]
        [Description("Stile tratto per la linea della quota.")]
        public CadDatiTratto Linea {
            get { return m_litr; }
            set {
                // Object.Equals(x, x) is true for the same reference, so this test is false only
                // when the same instance is assigned again. Any other instance, even one equal by
                // value, is stored, adopted and announced.
                if (!Object.ReferenceEquals(m_litr, value) || !Object.Equals(m_litr, value)) {
                    m_litr = value;
                    // Attaches the new data to this style before the notification, so listeners
                    // already find it owned by this style.
                    m_litr.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Linea")]
        [DefaultValue(false)]
        [Description("Stabilisce se utilizzare lo stile riempimento per la linea della quota.")]
        public Boolean UsaRiempimentoLinea {
            get { return m_liua; }
            set {
                // Raises StileCambiato only on a real change; writing the current value again does
                // nothing.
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
                // Stored under LinDatiStileArea and compared in Equals. As with Linea, only a
                // different instance triggers the update.
                if (!Object.ReferenceEquals(m_lida, value) || !Object.Equals(m_lida, value)) {
                    m_lida = value;
                    m_lida.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [Description("Stile testo.")]
        public CadDatiGlifo Testo {
            get { return m_tedt; }
            set {
                // The default glyph was built with "Arial" and 4. A replacement instance takes its
                // place in Clone and Equals at once, with no checks on its content.
                if (!Object.ReferenceEquals(m_tedt, value) || !Object.Equals(m_tedt, value)) {
                    m_tedt = value;
                    m_tedt.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [DefaultValue(false)]
        [Description("Stabilisce se utilizzare lo stile riempimento per il testo.")]
        public Boolean UsaRiempimentoTesto {
            get { return m_teur; }
            set {
                // Saved as TesUsaDatiAreaTesto. Changing this switch does not touch
                // RiempimentoTesto, which keeps its data whether the switch is on or off.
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
                // Stored under TesDatiAreaTesto. The old instance is simply dropped, and its Stile
                // is left as it was.
                if (!Object.ReferenceEquals(m_tert, value) || !Object.Equals(m_tert, value)) {
                    m_tert = value;
                    m_tert.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Sfondo Testo")]
        [DefaultValue(false)]
        [Description("Stabilisce se attivare lo sfondo colorato per il testo.")]
        public Boolean UsaSfondoTesto {
            get { return m_teus; }
            set {
                // Saved as TesUsaSfondo; it pairs with RiempimentoSfondoTesto below and starts
                // false.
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
                // Stored under TesDatiSfondo and cloned in Clone, so each style copy has its own
                // background data.
                if (!Object.ReferenceEquals(m_teds, value) || !Object.Equals(m_teds, value)) {
                    m_teds = value;
                    m_teds.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Bordo Testo")]
        [DefaultValue(false)]
        [Description("Stabilisce se attivare il bordo colorato per il testo.")]
        public Boolean UsaBordoTesto {
            get { return m_teub; }
            set {
                // One switch, saved as TesUsaBordo, goes with both the border stroke and the
                // border fill that follow.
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
                // Border stroke, saved under TesDatiBordoLinea; its default was built with 0.2,
                // like the dimension line.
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
                // Border fill, saved under TesDatiBordoArea. It is separate from the border
                // stroke, so each can be replaced on its own.
                if (!Object.ReferenceEquals(m_tedbs, value) || !Object.Equals(m_tedbs, value)) {
                    m_tedbs = value;
                    m_tedbs.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Estensione")]
        [Description("Stile tratto per le linee di estensione della quota.")]
        public CadDatiTratto Estensione {
            get { return m_estr; }
            set {
                // Extension stroke, saved under EstDatiStileLinea; its default was built with 0.1,
                // unlike the 0.2 used for the other strokes.
                if (!Object.ReferenceEquals(m_estr, value) || !Object.Equals(m_estr, value)) {
                    m_estr = value;
                    m_estr.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Estensione")]
        [DefaultValue(false)]
        [Description("Stabilisce se utilizzare lo stile riempimento per le linee di estensione della quota.")]
        public Boolean UsaRiempimentoEstensione {
            get { return m_esua; }
            set {
                // Saved as EstUsaDatiArea and compared in Equals like every other switch.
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
                // Extension fill, saved under EstDatiStileArea; it is the last of the nine data
                // objects replaced in Clone.
                if (!Object.ReferenceEquals(m_esda, value) || !Object.Equals(m_esda, value)) {
                    m_esda = value;
                    m_esda.Stile = this;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [DefaultValue(0f)]
        [Description("Distanza del testo dalla linea di quota in dimensioni stile.")]
        public Single DistanzaTestoLinea {
            get { return m_dtl; }
            set {
                // There is no range check, so negative values are stored. A NaN value raises
                // StileCambiato on every assignment, because NaN != NaN is always true.
                if (m_dtl != value) {
                    m_dtl = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [DefaultValue(false)]
        [Description("Stabilisce se deve essere disegnato solo il testo della quota.")]
        public Boolean DisegnaSoloTesto {
            get { return m_dst; }
            set {
                // A plain flag; only its stored value and the change notification are handled
                // here.
                if (m_dst != value) {
                    m_dst = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [DefaultValue(true)]
        [Description("Stabilisce se adattare il testo alla lunghezza della quota.")]
        public Boolean AdattaTesto {
            get { return m_atd; }
            set {
                // Default true, set both by the constructor and by DefaultValue, unlike the other
                // flags, which default to false.
                if (m_atd != value) {
                    m_atd = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Testo")]
        [DefaultValue((Byte)2)]
        [Description("Numero di cifre decimali per il testo.")]
        public Byte NumeroDecimali {
            get { return m_tand; }
            set {
                // As a Byte, it accepts any value from 0 to 255 with no check. It is stored with
                // AddValue and read back with GetByte under the key NumeroDecimali.
                if (m_tand != value) {
                    m_tand = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Frecce")]
        [DefaultValue(2f)]
        [Description("Dimensioni della punta delle frecce in dimensioni stile.")]
        public Single DimensioniPuntaFreccia {
            get { return m_dpf; }
            set {
                // The default of 2 matches both the constructor and DefaultValue. The value is
                // compared exactly in Equals.
                if (m_dpf != value) {
                    m_dpf = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Frecce")]
        [Description("Stile della punta delle frecce.")]
        public Cad.TipoPuntaFreccia StilePuntaFreccia {
            get { return m_tpf; }
            set {
                // This property has no DefaultValue attribute, unlike its neighbours. It starts at
                // FrecciaPiena, and any value of the enum type, named or not, is accepted.
                if (m_tpf != value) {
                    m_tpf = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Estensione")]
        [DefaultValue(2f)]
        [Description("Distanza dal punto quotato per le linee di estensione in dimensioni stile.")]
        public Single DistanzaEstensione {
            get { return m_dpe; }
            set {
                // The default of 2 matches the constructor. Like the other Single properties, it
                // takes any value without validation.
                if (m_dpe != value) {
                    m_dpe = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Estensione")]
        [DefaultValue(40f)]
        [Description("Lunghezza massima delle linee di estensione in dimensioni stile.")]
        public Single LunghezzaMaxEstensione {
            get { return m_lme; }
            set {
                // The default of 40 matches the constructor. This is the last key AddObjectData
                // writes and the last one the deserialization constructor reads.
                if (m_lme != value) {
                    m_lme = value;
                    this.SegnalaStileCambiato();
                }
            }
        }
        #endregion
    }
}
