/*
 * Holds a drawing layer's name and its state as combinable flags, and starts each new layer with
 * every state on.
 */
using System;

namespace MideVan {
    /// <summary>
    /// Livello del disegno: nome e stato.
    /// </summary>
    [Serializable()]
    public sealed class CadLivello {
        /// <summary>
        /// Stati di un livello, combinabili.
        /// </summary>
        [Flags]
        public enum LivStato {
            Nessuno = 0,
            Visibile = 1,
            Stampabile = 2,
            Esportabile = 4,
            Selezionabile = 8,
            Modificabile = 16,
            Eliminabile = 32,
            Copiabile = 64,
            Aggiungibile = 128,
            Misurabile = 256,
            Intrappolabile = 512,
            Leggibile = 1024,
            /// <summary>
            /// Tutti is 2047, the sum of the eleven flags from 1 to 1024, so it sets all of them at
            /// once.
            /// </summary>
            Tutti = 2047
        }

        private String m_nome;
        private LivStato m_st;

        internal CadLivello(String nome) {
            m_nome = nome;
            m_st = LivStato.Tutti;
        }

        public String Nome {
            get { return m_nome; }
            // Name and state have internal setters, so only code in the same assembly can change
            // them.
            internal set { m_nome = value; }
        }

        public LivStato Stato {
            get { return m_st; }
            internal set { m_st = value; }
        }
    }
}
