using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace MideVan {
    /// <summary>
    /// Classe base degli stili di disegno: nome, posizione nell'insieme degli stili, visibilità,
    /// protezione e unità delle dimensioni.
    /// </summary>
    [Serializable()]
    public abstract class CadStile : ISerializable {
        /// <summary>
        /// Tipologie di stile.
        /// </summary>
        public enum TipologiaStile {
            Tratto,
            Retino,
            Testo,
            Quota,
            QuotaConnessa,
            Vettore,
            ScalaGraduata,
            Immagine,
            Maglia
        }

        #region Membri
        private String m_nome = string.Empty;
        private Int32 m_ind = -1;
        private Boolean m_vis = true;
        private Boolean m_pro = true;
        private Cad.DimensioniStile m_dim = Cad.DimensioniStile.dimFoglio;
        #endregion

        /// <summary>
        /// Segnala che una proprietà dello stile, o di un suo dato, è cambiata.
        /// </summary>
        [field: NonSerialized]
        public event EventHandler StileCambiato;

        #region Costruttori
        protected CadStile(String nome, Int32 ind, Boolean vis, Boolean pro) {
            m_nome = nome;
            m_ind = ind;
            m_vis = vis;
            m_pro = pro;
        }
        #endregion

        #region Serializzazione
        protected CadStile(SerializationInfo info, StreamingContext context) {
            m_nome = info.GetString("Nome");
            m_ind = info.GetInt32("Indice");
            m_vis = info.GetBoolean("Visibile");
            m_pro = info.GetBoolean("Protetto");
            m_dim = (Cad.DimensioniStile)info.GetValue("DimensioniStile", typeof(Cad.DimensioniStile));
        }
        /// <summary>
        /// Scrive i dati comuni e poi quelli della classe derivata.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context) {
            info.AddValue("Nome", m_nome);
            info.AddValue("Indice", m_ind);
            info.AddValue("Visibile", m_vis);
            info.AddValue("Protetto", m_pro);
            info.AddValue("DimensioniStile", m_dim, typeof(Cad.DimensioniStile));
            AddObjectData(info, context);
        }
        /// <summary>
        /// Scrive i dati propri della classe derivata.
        /// </summary>
        protected abstract void AddObjectData(SerializationInfo info, StreamingContext context);
        #endregion

        #region Proprietà
        /// <summary>
        /// Tipologia dello stile.
        /// </summary>
        [Browsable(false)]
        internal abstract TipologiaStile StileTipo { get; }

        [Category("MideVan - Stile")]
        [Description("Nome dello stile.")]
        public String Nome {
            get { return m_nome; }
            internal set { m_nome = value; }
        }
        [Category("MideVan - Stile")]
        [Description("Posizione dello stile nell'insieme degli stili.")]
        public Int32 Indice {
            get { return m_ind; }
            internal set { m_ind = value; }
        }
        [Category("MideVan - Stile")]
        [DefaultValue(true)]
        [Description("Stabilisce se lo stile è visibile.")]
        public Boolean Visibile {
            get { return m_vis; }
            set {
                if (m_vis != value) {
                    m_vis = value;
                    SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Stile")]
        [DefaultValue(true)]
        [Description("Stabilisce se lo stile è protetto.")]
        public Boolean Protetto {
            get { return m_pro; }
            set {
                if (m_pro != value) {
                    m_pro = value;
                    SegnalaStileCambiato();
                }
            }
        }
        [Category("MideVan - Stile")]
        [Description("Unità di misura delle dimensioni dello stile.")]
        public Cad.DimensioniStile DimensioniStile {
            get { return m_dim; }
            set {
                if (m_dim != value) {
                    m_dim = value;
                    SegnalaStileCambiato();
                }
            }
        }
        #endregion

        #region Metodi
        /// <summary>
        /// Copia indipendente dello stile e dei suoi dati.
        /// </summary>
        internal abstract CadStile Clone();

        /// <summary>
        /// Uguaglianza dei dati comuni; le classi derivate confrontano i propri.
        /// </summary>
        public override bool Equals(object obj) {
            CadStile comp = obj as CadStile;
            if (comp is null) return false;
            if (comp.GetType() != this.GetType()) return false;
            if (m_nome != comp.m_nome) return false;
            if (m_vis != comp.m_vis) return false;
            if (m_pro != comp.m_pro) return false;
            if (m_dim != comp.m_dim) return false;
            return true;
        }
        public override int GetHashCode() {
            return m_nome.GetHashCode();
        }

        /// <summary>
        /// Avvisa chi usa lo stile che lo stile è cambiato.
        /// </summary>
        protected internal void SegnalaStileCambiato() {
            StileCambiato?.Invoke(this, EventArgs.Empty);
        }
        #endregion
    }
}
