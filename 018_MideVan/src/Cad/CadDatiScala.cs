using System;
using System.ComponentModel;

namespace MideVan {
    /// <summary>
    /// Dati della scala di colori con cui è riempita una maglia.
    /// </summary>
    [Serializable()]
    public sealed class CadDatiScala {
        [NonSerialized()]
        private CadStile m_sti = null;

        public CadDatiScala() { }
        internal CadDatiScala(CadStile sti) {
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

        /// <summary>
        /// Copia dei dati, senza stile di appartenenza.
        /// </summary>
        public CadDatiScala Clone() {
            CadDatiScala c = (CadDatiScala)this.MemberwiseClone();
            c.m_sti = null;
            return c;
        }

        public override bool Equals(object obj) {
            return obj is CadDatiScala;
        }
        public override int GetHashCode() {
            return 0;
        }
    }
}
