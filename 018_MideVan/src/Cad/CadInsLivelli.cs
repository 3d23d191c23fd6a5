using System;
using System.Collections.Generic;

namespace MideVan {
    /// <summary>
    /// Insieme ordinato dei livelli di un disegno, con il livello attivo in cui vanno gli
    /// elementi aggiunti. Contiene sempre almeno il livello "0".
    /// </summary>
    [Serializable()]
    public sealed class CadInsLivelli : ICadLivelli {
        private List<CadLivello> m_liv = new List<CadLivello>();
        private Int32 m_att = 0;

        [field: NonSerialized] public event ICadLivelli.LivelloEliminatoEventHandler LivelloEliminato;
        [field: NonSerialized] public event ICadLivelli.LivelloAggiuntoEventHandler LivelloAggiunto;
        [field: NonSerialized] public event ICadLivelli.LivelliScambiatiEventHandler LivelliScambiati;
        [field: NonSerialized] public event ICadLivelli.LivelliResettatiEventHandler LivelliResettati;
        [field: NonSerialized] public event ICadLivelli.StatoModificatoEventHandler StatoModificato;

        public CadInsLivelli() {
            m_liv.Add(new CadLivello("0"));
        }

        #region Accesso
        public Int32 Numero {
            get { return m_liv.Count; }
        }

        /// <summary>
        /// Indice del livello attivo.
        /// </summary>
        public Int32 Attivo {
            get { return m_att; }
        }

        [System.Runtime.CompilerServices.IndexerName("Nome")]
        public String this[int i] {
            get { return m_liv[i].Nome; }
            set { m_liv[i].Nome = value; }
        }

        public Int32 IndiceDi(String nome) {
            return m_liv.FindIndex(l => l.Nome == nome);
        }

        public Boolean Contiene(String nome) {
            return IndiceDi(nome) >= 0;
        }
        #endregion

        #region Comandi
        public void Attiva(int i) {
            if (i >= 0 && i < m_liv.Count) m_att = i;
        }

        /// <summary>
        /// Attiva il livello di nome dato; un nome assente lascia attivo il livello corrente.
        /// </summary>
        public void Attiva(String nome) {
            Attiva(IndiceDi(nome));
        }

        /// <summary>
        /// Crea un livello; se esiste già, lo attiva soltanto (se richiesto).
        /// </summary>
        public void Crea(String nome, Boolean attiva = false) {
            int i = IndiceDi(nome);
            if (i < 0) {
                m_liv.Add(new CadLivello(nome));
                i = m_liv.Count - 1;
                LivelloAggiunto?.Invoke(this, new ICadLivelli.LivelloAggiuntoEventArgs(i));
            }
            if (attiva) m_att = i;
        }

        /// <summary>
        /// Elimina un livello; l'ultimo livello rimasto non è eliminato.
        /// </summary>
        public void Elimina(String nome) {
            int i = IndiceDi(nome);
            if (i < 0 || m_liv.Count <= 1) return;
            m_liv.RemoveAt(i);
            if (m_att >= i && m_att > 0) m_att--;
            LivelloEliminato?.Invoke(this, new ICadLivelli.LivelloEliminatoEventArgs(i));
        }

        /// <summary>
        /// Sposta alla posizione q il livello di indice i.
        /// </summary>
        public void SpostaIndice(int i, int q) {
            if (i < 0 || i >= m_liv.Count || q < 0 || q >= m_liv.Count || i == q) return;
            CadLivello att = m_liv[m_att];
            CadLivello l = m_liv[i];
            m_liv.RemoveAt(i);
            m_liv.Insert(q, l);
            m_att = m_liv.IndexOf(att);
            LivelliScambiati?.Invoke(this, new ICadLivelli.LivelliScambiatiEventArgs(i, q));
        }

        public void SpostaIndice(String nome, int q) {
            SpostaIndice(IndiceDi(nome), q);
        }

        /// <summary>
        /// Riporta l'insieme al solo livello "0".
        /// </summary>
        public void Svuota() {
            m_liv.Clear();
            m_liv.Add(new CadLivello("0"));
            m_att = 0;
            LivelliResettati?.Invoke(this, EventArgs.Empty);
        }
        #endregion

        #region Stati
        /// <summary>
        /// Stato di un livello, letto e scritto per nome.
        /// </summary>
        public sealed class StatoLivelli {
            private CadInsLivelli m_ins;
            private CadLivello.LivStato m_st;
            internal StatoLivelli(CadInsLivelli ins, CadLivello.LivStato st) {
                m_ins = ins;
                m_st = st;
            }
            [System.Runtime.CompilerServices.IndexerName("Stato")]
            public Boolean this[String nome] {
                get {
                    int i = m_ins.IndiceDi(nome);
                    return i >= 0 && (m_ins.m_liv[i].Stato & m_st) != 0;
                }
                set {
                    int i = m_ins.IndiceDi(nome);
                    if (i < 0) return;
                    CadLivello.LivStato st0 = m_ins.m_liv[i].Stato;
                    CadLivello.LivStato st1 = value ? st0 | m_st : st0 & ~m_st;
                    if (st0 == st1) return;
                    m_ins.m_liv[i].Stato = st1;
                    m_ins.StatoModificato?.Invoke(m_ins, new ICadLivelli.StatoModificatoEventArgs(i, st0, st1));
                }
            }
        }

        public StatoLivelli StatoVisibile { get { return new StatoLivelli(this, CadLivello.LivStato.Visibile); } }
        public StatoLivelli StatoSelezionabile { get { return new StatoLivelli(this, CadLivello.LivStato.Selezionabile); } }
        public StatoLivelli StatoModificabile { get { return new StatoLivelli(this, CadLivello.LivStato.Modificabile); } }
        public StatoLivelli StatoIntrappolabile { get { return new StatoLivelli(this, CadLivello.LivStato.Intrappolabile); } }
        public StatoLivelli StatoLeggibile { get { return new StatoLivelli(this, CadLivello.LivStato.Leggibile); } }

        /// <summary>
        /// Imposta uno stato del livello nome nella forma dei chiamanti che scrivono l'accesso
        /// alla proprietà come metodo.
        /// </summary>
        public void set_StatoVisibile(String nome, Boolean valore) { StatoVisibile[nome] = valore; }
        public void set_StatoIntrappolabile(String nome, Boolean valore) { StatoIntrappolabile[nome] = valore; }
        #endregion
    }
}
