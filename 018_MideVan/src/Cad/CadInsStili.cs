/*
 * Keeps the styles of a drawing as one list per kind, chosen by the integer value of
 * CadStile.TipologiaStile, plus one active index per kind. The constructor sizes both arrays from
 * the enum's value count, then calls Svuota. Svuota clears every list and puts back a "Standard"
 * style for six kinds. Aggiungi is the single insertion point and gives each style its position as
 * its index. The typed methods build a style, set its data, pass it to Aggiungi, and resolve names
 * through IndiceDi before looking up by index.
 */
using System;
using System.Collections.Generic;

namespace MideVan {
    /// <summary>
    /// Insieme degli stili di un disegno, diviso per tipologia, con lo stile attivo di ogni
    /// tipologia. Ogni tipologia gestita qui contiene sempre lo stile predefinito di indice 0.
    /// </summary>
    /// <remarks>
    /// Gli stili delle tipologie Vettore, Immagine e Maglia sono classi del progetto Visual
    /// Basic: sono creati là e inseriti con <see cref="Aggiungi"/>.
    /// </remarks>
    [Serializable()]
    public sealed class CadInsStili {
        /// <summary>
        /// One list per style kind, indexed by the kind's integer value; a style's Indice equals
        /// its position in its list.
        /// </summary>
        private List<CadStile>[] m_st;
        /// <summary>
        /// Active style index for each kind, in the same order as m_st; Svuota resets it to 0.
        /// </summary>
        private Int32[] m_att;

        public CadInsStili() {
            // The number of enum values fixes the array length, so every kind has a list,
            // including kinds that Svuota leaves empty.
            int n = Enum.GetValues(typeof(CadStile.TipologiaStile)).Length;
            m_st = new List<CadStile>[n];
            m_att = new Int32[n];
            for (int i = 0; i < n; i++) m_st[i] = new List<CadStile>();
            // Svuota must come after the lists are created, because it clears them and then adds
            // the defaults.
            Svuota();
        }

        /// <summary>
        /// Riporta l'insieme ai soli stili predefiniti.
        /// </summary>
        public void Svuota() {
            // Every list is emptied, but only the six kinds below get a default back, so the other
            // kinds stay empty and their active index 0 matches no style until one is added.
            for (int i = 0; i < m_st.Length; i++) {
                m_st[i].Clear();
                m_att[i] = 0;
            }
            // Each default is added with attiva true, so the active index of its kind becomes 0;
            // Aggiungi replaces the -1 index passed here with the list position.
            Aggiungi(new CadStileTratto("Standard", -1, true, true), true);
            Aggiungi(new CadStileRetino("Standard", -1, true, true), true);
            Aggiungi(new CadStileTesto("Standard", -1, true, true), true);
            Aggiungi(new CadStileQuota("Standard", -1, true, true), true);
            Aggiungi(new CadStileQuotaConnessa("Standard", -1, true, true), true);
            Aggiungi(new CadStileScalaGraduata("Standard", -1, true, true), true);
        }

        #region Generici
        /// <summary>
        /// Inserisce in fondo alla sua tipologia lo stile st, che prende come indice la sua
        /// posizione; uno stile senza nome ne riceve uno.
        /// </summary>
        /// <returns>Indice dello stile.</returns>
        public Int32 Aggiungi(CadStile st, Boolean attiva) {
            // The style's own StileTipo picks the list it goes into.
            List<CadStile> l = m_st[(int)st.StileTipo];
            // A style with no name gets its kind and the current count, e.g. the third unnamed
            // Retino style becomes "Retino 2", which is also the index it receives.
            if (string.IsNullOrEmpty(st.Nome)) st.Nome = st.StileTipo.ToString() + " " + l.Count.ToString();
            st.Indice = l.Count;
            l.Add(st);
            // With attiva true, the new style replaces the previous active style of its kind.
            if (attiva) m_att[(int)st.StileTipo] = st.Indice;
            return st.Indice;
        }

        /// <summary>
        /// Stile di tipologia tip e indice ind; null se non esiste.
        /// </summary>
        public CadStile Stile(CadStile.TipologiaStile tip, Int32 ind) {
            List<CadStile> l = m_st[(int)tip];
            // An index out of range, including the -1 that IndiceDi returns for an unknown name,
            // gives null, so the name-based lookups below return null for missing names.
            if (ind < 0 || ind >= l.Count) return null;
            return l[ind];
        }

        /// <summary>
        /// Indice dello stile di tipologia tip e nome dato; -1 se non esiste.
        /// </summary>
        public Int32 IndiceDi(CadStile.TipologiaStile tip, String nome) {
            // Aggiungi does not check names, so duplicates are possible and only the first style
            // with a given name is found.
            return m_st[(int)tip].FindIndex(s => s.Nome == nome);
        }

        /// <summary>
        /// Indice dello stile attivo della tipologia tip.
        /// </summary>
        public Int32 Attivo(CadStile.TipologiaStile tip) {
            // No range check is made, so for an empty kind this can return 0 even though no style
            // exists there.
            return m_att[(int)tip];
        }

        private void Attiva(CadStile.TipologiaStile tip, Int32 ind) {
            // An invalid index, such as -1 from a missing name, is ignored and leaves the current
            // active style unchanged.
            if (ind >= 0 && ind < m_st[(int)tip].Count) m_att[(int)tip] = ind;
        }

        private String NomeNuovo(CadStile.TipologiaStile tip) {
            // Counted before insertion, so the suffix equals the index the new style will get.
            return tip.ToString() + " " + m_st[(int)tip].Count.ToString();
        }
        #endregion

        #region Tratto
        public CadStileTratto AggiungiStileTratto(Single sp, Boolean attiva = true) {
            return AggiungiStileTratto(NomeNuovo(CadStile.TipologiaStile.Tratto), sp, attiva);
        }
        public CadStileTratto AggiungiStileTratto(String nome, Single sp, Boolean attiva) {
            CadStileTratto st = new CadStileTratto(nome, -1, true, false);
            // The thickness goes into the style's tratto data before Aggiungi, so the style is
            // already complete when it is stored.
            st.Tratto.Spessore = sp;
            Aggiungi(st, attiva);
            return st;
        }
        public Boolean ContieneStileTratto(String nome) {
            return IndiceDi(CadStile.TipologiaStile.Tratto, nome) >= 0;
        }
        public void AttivaStileTratto(Int32 ind) {
            Attiva(CadStile.TipologiaStile.Tratto, ind);
        }
        public void AttivaStileTratto(String nome) {
            Attiva(CadStile.TipologiaStile.Tratto, IndiceDi(CadStile.TipologiaStile.Tratto, nome));
        }
        public CadStileTratto StileTratto(Int32 ind) {
            return (CadStileTratto)Stile(CadStile.TipologiaStile.Tratto, ind);
        }
        public CadStileTratto StileTratto(String nome) {
            return StileTratto(IndiceDi(CadStile.TipologiaStile.Tratto, nome));
        }
        public CadStileTratto StileTrattoAttivo {
            // Returns null if the active index does not point to an existing Tratto style.
            get { return StileTratto(Attivo(CadStile.TipologiaStile.Tratto)); }
        }
        #endregion

        #region Retino
        public CadStileRetino AggiungiStileRetino(Boolean attiva = false) {
            return AggiungiStileRetino(NomeNuovo(CadStile.TipologiaStile.Retino), attiva);
        }
        public CadStileRetino AggiungiStileRetino(String nome, Boolean attiva) {
            CadStileRetino st = new CadStileRetino(nome, -1, true, false);
            Aggiungi(st, attiva);
            return st;
        }
        public Boolean ContieneStileRetino(String nome) {
            return IndiceDi(CadStile.TipologiaStile.Retino, nome) >= 0;
        }
        public void AttivaStileRetino(Int32 ind) {
            Attiva(CadStile.TipologiaStile.Retino, ind);
        }
        public void AttivaStileRetino(String nome) {
            Attiva(CadStile.TipologiaStile.Retino, IndiceDi(CadStile.TipologiaStile.Retino, nome));
        }
        public CadStileRetino StileRetino(Int32 ind) {
            return (CadStileRetino)Stile(CadStile.TipologiaStile.Retino, ind);
        }
        public CadStileRetino StileRetino(String nome) {
            return StileRetino(IndiceDi(CadStile.TipologiaStile.Retino, nome));
        }
        #endregion

        #region Testo
        /// <summary>
        /// A new text style uses Arial and becomes active unless the caller says otherwise.
        /// </summary>
        public CadStileTesto AggiungiStileTesto(Single alt, String nf = "Arial", Boolean attiva = true) {
            return AggiungiStileTesto(NomeNuovo(CadStile.TipologiaStile.Testo), alt, nf, attiva);
        }
        public CadStileTesto AggiungiStileTesto(String nome, Single alt, String nf, Boolean attiva) {
            CadStileTesto st = new CadStileTesto(nome, -1, true, false);
            st.Testo.Altezza = alt;
            st.Testo.NomeFont = nf;
            Aggiungi(st, attiva);
            return st;
        }
        public Boolean ContieneStileTesto(String nome) {
            return IndiceDi(CadStile.TipologiaStile.Testo, nome) >= 0;
        }
        public void AttivaStileTesto(Int32 ind) {
            Attiva(CadStile.TipologiaStile.Testo, ind);
        }
        public void AttivaStileTesto(String nome) {
            Attiva(CadStile.TipologiaStile.Testo, IndiceDi(CadStile.TipologiaStile.Testo, nome));
        }
        public CadStileTesto StileTesto(Int32 ind) {
            return (CadStileTesto)Stile(CadStile.TipologiaStile.Testo, ind);
        }
        public CadStileTesto StileTesto(String nome) {
            return StileTesto(IndiceDi(CadStile.TipologiaStile.Testo, nome));
        }
        #endregion

        #region Quota
        public CadStileQuota AggiungiStileQuota(Single alt, String nf, Boolean attiva) {
            return AggiungiStileQuota(NomeNuovo(CadStile.TipologiaStile.Quota), alt, nf, attiva);
        }
        public CadStileQuota AggiungiStileQuota(String nome, Single alt, String nf, Boolean attiva) {
            CadStileQuota st = new CadStileQuota(nome, -1, true, false);
            st.Testo.Altezza = alt;
            st.Testo.NomeFont = nf;
            Aggiungi(st, attiva);
            return st;
        }
        public void AttivaStileQuota(Int32 ind) {
            Attiva(CadStile.TipologiaStile.Quota, ind);
        }
        #endregion
    }
}
