namespace MideVan
{
    /// <summary>
    /// Ricevitori di un'elaborazione che non mostrano nulla: gli errori sono contati e scartati,
    /// i messaggi scartati, l'avanzamento ignorato. Per i metodi chiamati senza un programma che
    /// ne riceva i messaggi.
    /// </summary>
    public sealed class MsgEsecuzionePattumiera : IMsgEsecuzione, IMsgAscoltatore, IMsgAvanzamento
    {
        private readonly IErrAscoltatoreEsteso m_err = Err.PattumieraErroriEsteso;
        private bool m_canc;

        public IErrAscoltatore ErrAscoltatore
        {
            get { return m_err; }
        }

        public IErrAscoltatoreEsteso ErrAscoltatoreEsteso
        {
            get { return m_err; }
        }

        public IMsgAscoltatore MsgAscoltatore
        {
            get { return this; }
        }

        public IMsgDialogo MsgDialogo
        {
            get { return Msg.PattumieraDialogo; }
        }

        public IMsgUltimazione MsgUltimazione
        {
            get { return Msg.PattumieraUltimazione; }
        }

        public IMsgAvanzamento MsgAvanzamento
        {
            get { return this; }
        }

        void IMsgAscoltatore.Messaggio(string testo, Msg.TipoMessaggio tipo)
        {
        }

        void IMsgAscoltatore.Messaggio(string testo, string titolo, Msg.TipoMessaggio tipo)
        {
        }

        void IMsgAvanzamento.Avanza(int np)
        {
        }

        bool IMsgAvanzamento.CancellazioneEffettuata
        {
            get { return m_canc; }
            set { m_canc = value; }
        }

        bool IMsgAvanzamento.CancellazioneRichiesta
        {
            get { return false; }
        }
    }
}
