/*
 * Holds a text style's font name and height and tells its owning style whenever either value
 * really changes. Copies and equality ignore the owner.
 */
using System;
using System.ComponentModel;

namespace MideVan {
    /// <summary>
    /// Dati del carattere di uno stile di testo: font e altezza.
    /// </summary>
    [Serializable()]
    public sealed class CadDatiGlifo {
        /// <summary>
        /// This field is not serialized, so an instance that was deserialized or built with the
        /// public constructor has no owner. Its changes notify nobody until Stile is set.
        /// </summary>
        [NonSerialized()]
        private CadStile m_sti = null;
        private String m_nf = "Arial";
        private Single m_alt = 4f;

        public CadDatiGlifo() { }
        internal CadDatiGlifo(CadStile sti, String nf, Single alt) {
            m_sti = sti;
            m_nf = nf;
            m_alt = alt;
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

        [Description("Nome del font.")]
        public String NomeFont {
            get { return m_nf; }
            // Assigning the same value does nothing, so no change notice is raised.
            set { if (m_nf != value) { m_nf = value; Cambiato(); } }
        }
        [Description("Altezza del testo in dimensioni stile.")]
        public Single Altezza {
            get { return m_alt; }
            set { if (m_alt != value) { m_alt = value; Cambiato(); } }
        }

        /// <summary>
        /// Copia dei dati, senza stile di appartenenza.
        /// </summary>
        public CadDatiGlifo Clone() {
            CadDatiGlifo c = (CadDatiGlifo)this.MemberwiseClone();
            // The copy drops the owner so that editing it never notifies the original's style.
            c.m_sti = null;
            return c;
        }

        public override bool Equals(object obj) {
            CadDatiGlifo comp = obj as CadDatiGlifo;
            if (comp is null) return false;
            return m_nf == comp.m_nf && m_alt == comp.m_alt;
        }
        public override int GetHashCode() {
            // Only the height is hashed. Equal instances share the same height, so this stays
            // consistent with Equals even when fonts differ.
            return m_alt.GetHashCode();
        }
    }
}
