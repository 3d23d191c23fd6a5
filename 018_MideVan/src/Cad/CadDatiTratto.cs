using System;
using System.ComponentModel;

namespace MideVan {
    /// <summary>
    /// Dati del tratto di uno stile: spessore e tratteggio.
    /// </summary>
    [Serializable()]
    public sealed class CadDatiTratto {
        [NonSerialized()]
        private CadStile m_sti = null;
        private Single m_sp = 0.2f;
        private Single[] m_tra = null;

        public CadDatiTratto() { }
        internal CadDatiTratto(CadStile sti, Single sp) {
            m_sti = sti;
            m_sp = sp;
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

        [Description("Spessore del tratto in dimensioni stile.")]
        public Single Spessore {
            get { return m_sp; }
            set { if (m_sp != value) { m_sp = value; Cambiato(); } }
        }
        /// <summary>
        /// Lunghezze alterne di tratti e vuoti in dimensioni stile; null per la linea continua.
        /// </summary>
        [Description("Lunghezze alterne di tratti e vuoti; vuoto per la linea continua.")]
        public Single[] Tratteggio {
            get { return m_tra; }
            set { m_tra = value; Cambiato(); }
        }

        /// <summary>
        /// Copia dei dati, senza stile di appartenenza.
        /// </summary>
        public CadDatiTratto Clone() {
            CadDatiTratto c = (CadDatiTratto)this.MemberwiseClone();
            c.m_sti = null;
            if (m_tra != null) c.m_tra = (Single[])m_tra.Clone();
            return c;
        }

        public override bool Equals(object obj) {
            CadDatiTratto comp = obj as CadDatiTratto;
            if (comp is null) return false;
            if (m_sp != comp.m_sp) return false;
            if (m_tra == null || comp.m_tra == null) return m_tra == comp.m_tra;
            if (m_tra.Length != comp.m_tra.Length) return false;
            for (int i = 0; i < m_tra.Length; i++)
                if (m_tra[i] != comp.m_tra[i]) return false;
            return true;
        }
        public override int GetHashCode() {
            return m_sp.GetHashCode();
        }
    }
}
