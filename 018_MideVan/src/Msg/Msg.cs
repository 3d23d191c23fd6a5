using System;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan
{
    /// <summary>
    /// Modulo dei messaggi: tipi di messaggio, dati di un messaggio e "pattumiere", cioè i
    /// ricevitori predefiniti che scartano ciò che ricevono, usati dove il programma principale
    /// non ne fornisce altri.
    /// </summary>
    [StandardModule]
    public static partial class Msg
    {
        /// <summary>
        /// Tipo di messaggio, utile per pesarne la risoluzione (icona, evidenza).
        /// </summary>
        public enum TipoMessaggio
        {
            Info = 0,
            Informazione = 1,
            Suggerimento = 2,
            Avviso = 3,
            Attenzione = 4,
            Alto = 5,
            Errore = 6
        }

        /// <summary>
        /// Dati di un messaggio: testo, titolo (vuoto per quello del programma) e tipo.
        /// Viaggia, per esempio, come UserState di BackgroundWorker.ReportProgress.
        /// </summary>
        [Serializable]
        public class DatiMessaggio
        {
            private string m_testo;
            private string m_titolo;
            private TipoMessaggio m_tipo;

            public DatiMessaggio(string testo, string titolo, TipoMessaggio tipo)
            {
                m_testo = testo;
                m_titolo = titolo;
                m_tipo = tipo;
            }

            public string Testo { get { return m_testo; } }
            public string Titolo { get { return m_titolo; } }
            public TipoMessaggio Tipo { get { return m_tipo; } }

            public override string ToString()
            {
                return m_testo;
            }
        }

        // Pattumiere condivise: non hanno stato, per cui una sola istanza serve tutti
        private static readonly Pattumiera m_pattumiera = new Pattumiera();

        /// <summary>
        /// Ricevitore dei dialoghi che non mostra nulla.
        /// </summary>
        public static IMsgDialogo PattumieraDialogo
        {
            get { return m_pattumiera; }
        }

        /// <summary>
        /// Ricevitore del messaggio finale che non mostra nulla.
        /// </summary>
        public static IMsgUltimazione PattumieraUltimazione
        {
            get { return m_pattumiera; }
        }

        private sealed class Pattumiera : IMsgDialogo, IMsgUltimazione
        {
        }
    }
}
