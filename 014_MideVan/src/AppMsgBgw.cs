using System;
using System.ComponentModel;

namespace MideVan 
{

    /// <summary>
    /// Questa classe implementa la classe base IMsgAscoltatore, per essere utilizzata
    /// come controparte delle applicazioni in esecuzione parallela di tipo BackgroundWorker.
    /// </summary>
    public class AppMsgBgw : IMsgAscoltatore, IErrAscoltatoreEsteso, IMsgAvanzamento, IMsgEsecuzione
    {
        // variabili private di stato interno
        private BackgroundWorker m_bkw;
        /// <summary>
        /// The reference stays null until the DoWork handler assigns it through the DoWorkEventArgs
        /// property. Until then, reading the cancellation flag always gives false and setting it is
        /// ignored.
        /// </summary>
        private DoWorkEventArgs m_dwe; // solo per eventuale cancellazione

        /// <summary>
        /// Variabile di controllo che conta i messaggi.
        /// </summary>
        private int m_nmsg;

        /// <summary>
        /// Variabile di controllo che conta gli errori.
        /// </summary>
        private int m_nerr;

        /// <summary>
        /// Costruttore di istanza.
        /// </summary>
        /// <param name="bkw">Oggetto da interrogare per ottenere o inviare dati.</param>
        internal AppMsgBgw(BackgroundWorker bkw)
        {
            // The worker has to be created with WorkerReportsProgress enabled, or every
            // ReportProgress call below throws. That exception is caught, so the report is lost,
            // but the counter has already been incremented.
            m_bkw = bkw;
            // A new instance starts with no DoWorkEventArgs and both counters at zero. It reuses
            // nothing from an earlier run of the same worker.
            m_dwe = null;
            m_nmsg = 0;
            m_nerr = 0;
        }

        /// <summary>
        /// Proprietà in grado si impostare il DoWorkEventArgs di background worker
        /// </summary>
        internal DoWorkEventArgs DoWorkEventArgs
        {
            // This must be assigned inside DoWork, before the work checks cancellation, so that
            // CancellazioneEffettuata can reach the Cancel flag of the running operation.
            set { m_dwe = value; }
            get { return m_dwe; }
        }

        /// <summary>
        /// Esegue una segnalazione di messaggio.
        /// Opzionalmente può contenere un Titolo e una Icona opportuna.
        /// </summary>
        /// <param name="testo">Testo descriventi il problema</param>
        /// <param name="tipo">Tipo di messaggio, utile per pesare la risoluzione.</param>
        void IMsgAscoltatore.Messaggio(string testo, Msg.TipoMessaggio tipo)
        {
            try
            {
                // The message count goes up before the report is sent. A report that fails still
                // counts, so the count reflects requests, not deliveries.
                m_nmsg++;
                // The percentage is always 0 and the payload travels in UserState. The
                // ProgressChanged handler on the UI thread must tell messages from errors by the
                // type of UserState, DatiMessaggio or DatiErrore, not by the percentage.
                m_bkw.ReportProgress(0, new Msg.DatiMessaggio(testo, string.Empty, tipo));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Esegue una segnalazione di messaggio.
        /// Opzionalmente può contenere un Titolo e una Icona opportuna.
        /// </summary>
        /// <param name="testo">Testo descriventi il problema</param>
        /// <param name="titolo">Titolo del messaggio.</param>
        /// <param name="tipo">Tipo di messaggio, utile per pesare la risoluzione.</param>
        void IMsgAscoltatore.Messaggio(string testo,
            string titolo,
            Msg.TipoMessaggio tipo)
        {
            try
            {
                m_nmsg++;
                m_bkw.ReportProgress(0, new Msg.DatiMessaggio(testo, titolo, tipo));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Restituisce il numero di errori segnalati.
        /// </summary>
        int IErrAscoltatore.NumeroErrori
        {
            // The count includes every error overload, with or without a title, including index,
            // number and text errors.
            get { return m_nerr; }
        }

        /// <summary>
        /// Azzeramento del contgo errori.
        /// </summary>
        void IErrAscoltatore.AzzeraErrori() { m_nerr = 0; }

        /// <summary>
        /// Evento segnalazione generico di errore.
        /// Disponibile la descrizione testuale del prblema.
        /// </summary>
        /// <param name="testo">Descrizione testuale del problema</param>
        /// <param name="liv">Livello del Errore verificatosi</param>
        void IErrAscoltatore.Errore(string testo,
            Err.LivelloErrore liv)
        {
            try
            {
                // Only the error counter changes here. Messages are counted separately in m_nmsg,
                // and AzzeraErrori does not touch them.
                m_nerr++;
                // Every error overload follows this pattern: count first, then send a DatiErrore
                // with percentage 0. An empty title is passed when the caller gives none, so the
                // receiving side uses its own default title.
                m_bkw.ReportProgress(0, new Err.DatiErrore(testo, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione generico di errore.
        /// Disponibile la descrizione testuale del prblema e un titolo a scelta in alternativa
        /// a quello di programma.
        /// </summary>
        /// <param name="testo">Descrizione testuale del problema</param>
        /// <param name="titolo">Titolo da utilizzare in alternativa a quello predefinito</param>
        /// <param name="liv">Livello del Errore verificatosi</param>
        void IErrAscoltatore.Errore(string testo,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                m_bkw.ReportProgress(0, new Err.DatiErrore(testo, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di indice non valido.
        /// </summary>
        /// <param name="i">Indice non valido</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreIndiceInadatto(int i,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                // The text is built on the worker thread, before the report. Formatting the index
                // therefore happens inside the try, so a failure here also ends in the empty catch
                // and nothing reaches the UI.
                string msg = Err.StringaErrIndiceInadatto(i);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di indice non valido.
        /// </summary>
        /// <param name="i">Indice non valido</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreIndiceInadatto(int i,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrIndiceInadatto(i);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero non valido a causa di grandezza.
        /// </summary>
        /// <param name="v">Numero inadatto</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroInadatto(double v,
            UMisGrandezza g,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                // The value and its unit are formatted into text here. Only the finished string
                // crosses to the UI thread, not the number or the unit.
                string msg = Err.StringaErrNumeroInadatto(v, g);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero non valido a causa di grandezza.
        /// </summary>
        /// <param name="v">Numero inadatto</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroInadatto(double v,
            UMisGrandezza g,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrNumeroInadatto(v, g);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero inferiore a limite minimo.
        /// </summary>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmin">Numero minimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteInf(double v,
            double vmin,
            UMisGrandezza g,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrNumeroOltreLimiteInf(v, vmin, g);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero inferiore a limite minimo.
        /// </summary>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmin">Numero minimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteInf(double v,
            double vmin,
            UMisGrandezza g,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrNumeroOltreLimiteInf(v, vmin, g);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione numero inferiore a limite minimo.
        /// </summary>
        /// <param name="msg">Stringa da anteporre a messaggio</param>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmin">Numero minimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteInf(string msg,
            double v,
            double vmin,
            UMisGrandezza g,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                // The caller's text is passed to the formatter as an extra argument and the
                // parameter is then replaced with the full result. After this line msg no longer
                // holds the original prefix.
                msg = Err.StringaErrNumeroOltreLimiteInf(v, vmin, g, msg);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione numero inferiore a limite minimo.
        /// </summary>
        /// <param name="msg">Stringa da anteporre a messaggio</param>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmin">Numero minimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteInf(string msg,
            double v,
            double vmin,
            UMisGrandezza g,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                // This works the same way as the overload without a title. The prefix in msg is
                // replaced by the full formatted string before sending.
                msg = Err.StringaErrNumeroOltreLimiteInf(v, vmin, g, msg);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero superiore a limite massimo.
        /// </summary>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmax">Numero massimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteSup(double v,
            double vmax,
            UMisGrandezza g,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrNumeroOltreLimiteSup(v, vmax, g);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero superiore a limite massimo.
        /// </summary>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmax">Numero massimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteSup(double v,
            double vmax,
            UMisGrandezza g,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrNumeroOltreLimiteSup(v, vmax, g);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero superiore a limite massimo.
        /// </summary>
        /// <param name="msg">Stringa da anteporre a messaggio</param>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmax">Numero massimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteSup(string msg,
            double v,
            double vmax,
            UMisGrandezza g,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                // Same pattern as the lower-limit overloads with a prefix: msg is overwritten with
                // the formatted result before it is sent.
                msg = Err.StringaErrNumeroOltreLimiteSup(v, vmax, g, msg);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero superiore a limite massimo.
        /// </summary>
        /// <param name="msg">Stringa da anteporre a messaggio</param>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmax">Numero massimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiteSup(string msg,
            double v,
            double vmax,
            UMisGrandezza g,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                msg = Err.StringaErrNumeroOltreLimiteSup(v, vmax, g, msg);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero esterno ai limiti minimo e massimo.
        /// </summary>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmin">Numero minimo da confrontare</param>
        /// <param name="vmax">Numero massimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiti(double v,
            double vmin,
            double vmax,
            UMisGrandezza g,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrNumeroOltreLimiti(v, vmin, vmax, g);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero esterno ai limiti minimo e massimo.
        /// </summary>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmin">Numero minimo da confrontare</param>
        /// <param name="vmax">Numero massimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiti(double v,
            double vmin,
            double vmax,
            UMisGrandezza g,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrNumeroOltreLimiti(v, vmin, vmax, g);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero esterno ai limiti minimo e massimo.
        /// </summary>
        /// <param name="msg">Stringa da anteporre a messaggio</param>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmin">Numero minimo da confrontare</param>
        /// <param name="vmax">Numero massimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiti(string msg,
            double v, double vmin,
            double vmax,
            UMisGrandezza g,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                // Both limits and the unit go to the formatter together with the prefix. msg then
                // holds the complete text that is sent.
                msg = Err.StringaErrNumeroOltreLimiti(v, vmin, vmax, g, msg);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di numero esterno ai limiti minimo e massimo.
        /// </summary>
        /// <param name="msg">Stringa da anteporre a messaggio</param>
        /// <param name="v">Numero inadatto</param>
        /// <param name="vmin">Numero minimo da confrontare</param>
        /// <param name="vmax">Numero massimo da confrontare</param>
        /// <param name="g">Unità dimensionale del numero</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreNumeroOltreLimiti(string msg,
            double v,
            double vmin,
            double vmax,
            UMisGrandezza g,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                msg = Err.StringaErrNumeroOltreLimiti(v, vmin, vmax, g, msg);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di testo inadatto a causa di caratteri vietati.
        /// </summary>
        /// <param name="s">Testo inadatto</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreTestoInadatto(string s,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                // The text being reported is formatted here on the background thread. Only the
                // resulting string reaches the UI.
                string msg = Err.StringaErrTestoInadatto(s);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, string.Empty, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione errore di testo inadatto a causa di caratteri vietati.
        /// </summary>
        /// <param name="s">Testo inadatto</param>
        /// <param name="titolo">Titolo del messaggio</param>
        /// <param name="liv">Livello di errore</param>
        void IErrAscoltatoreEsteso.ErroreTestoInadatto(string s,
            string titolo,
            Err.LivelloErrore liv)
        {
            try
            {
                m_nerr++;
                string msg = Err.StringaErrTestoInadatto(s);
                m_bkw.ReportProgress(0, new Err.DatiErrore(msg, titolo, liv));
            }
            catch (Exception e) { }
        }

        /// <summary>
        /// Evento segnalazione avanzamento processo di conversione.
        /// </summary>
        /// <param name="np">Percentuale di avanzamento completato</param>
        void IMsgAvanzamento.Avanza(int np) { }

        /// <summary>
        /// Proprietà che determina se una cancellazione è stata messa in atto.
        /// Viene impostata dall'applicazione quando risponde a una richiesta di cancellazione
        /// in IMsgCancella.
        /// </summary>
        bool IMsgAvanzamento.CancellazioneEffettuata
        {
            get
            {
                // With no DoWorkEventArgs assigned this returns false, even if the worker has
                // stopped on a cancellation request.
                return (m_dwe == null) ? false : m_dwe.Cancel;
            }
            set
            {
                // Setting Cancel on the DoWorkEventArgs is what makes RunWorkerCompleted see
                // Cancelled as true. Without the assignment in DoWork the value set here is lost.
                if (m_dwe != null) m_dwe.Cancel = value;

            }
        }

        /// <summary>
        /// Proprietà che determina se una cancellazione è stata richiesta.
        /// Viene ispezionata ogni volta dall'applicazione per intraprendere opportune azioni
        /// di terminazione dell' esecuzione prima che esso sia ultimato.
        /// </summary>
        bool IMsgAvanzamento.CancellazioneRichiesta
        {
            // This only becomes true after CancelAsync, and only if the worker was created with
            // WorkerSupportsCancellation. Otherwise CancelAsync throws on the caller's side and
            // this stays false.
            get { return m_bkw.CancellationPending; }
        }

        /// <summary>
        /// L'interfaccia IErrAscoltatore per la gestione dei messaggi di errore.
        /// </summary>
        public IErrAscoltatore ErrAscoltatore
        {
            // This returns the same instance, so the error interface, the extended error interface
            // and the message interface all share one set of counters.
            get { return this; }
        }

        /// <summary>
        /// L'interfaccia IErrAscoltatoreEsteso per la gestione dei messaggi di errore.
        /// </summary>
        public IErrAscoltatoreEsteso ErrAscoltatoreEsteso
        {
            get { return this; }
        }

        /// <summary>
        /// Funzione che restituisce l'interfaccia IMsgAscoltatore per
        /// la visualizzazione dei messaggi.
        /// </summary>
        /// <remarks>La versione di .Net 4 ha modificato le concessioni
        /// all'ambito di visibilità, per cui il tutto è "scollegato"
        ///  dalla visibilità della presesnte classe MideVan.App.</remarks>
        public IMsgAscoltatore MsgAscoltatore
        {
            get { return this; }
        }

        /// <summary>
        /// Funzione che restituisce l'interfaccia IMsgDialogo per l'ascolto dei dati.
        /// </summary>
        /// <remarks>La versione di .Net 4 ha modificato le concessioni
        /// all'ambito di visibilità, per cui vengono utilizzate le pattumiere del programma principale.<br></br>
        /// In qualche modo questo modifica il comportamento del threading multiplo, in quanto i dialoghi
        /// vengno bloccati, legati a un filo di processo che intanto è occupato a eseguire la conversione.
        /// </remarks>
        /// <seealso cref="MideVan.Msg.PattumieraDialogo"/>
        public IMsgDialogo MsgDialogo
        {
            // This does not go through the BackgroundWorker. The object returned is shared with
            // the main program and is not tied to this instance.
            get { return Msg.PattumieraDialogo; }
        }

        /// <summary>
        /// Funzione che restituisce l'interfaccia IMsgUltimazione per
        /// le operazioni di emissione del messaggio finale.
        /// </summary>
        /// <remarks>La versione di .Net 4 ha modificato le concessioni
        /// all'ambito di visibilità, per cui vengono utilizzate le pattumiere del programma principale.
        ///  Inaffidabile visto il threading.</remarks>
        /// <seealso cref="MideVan.Msg.PattumieraUltimazione"/>
        public IMsgUltimazione MsgUltimazione
        {
            // Like MsgDialogo, this returns the shared object from Msg, not anything routed
            // through ReportProgress.
            get { return Msg.PattumieraUltimazione; }
        }

        /// <summary>
        /// Funzione che restituisce l'interfaccia IMsgAvanzamento per l'invio dell'avanzamento.
        /// </summary>
        public IMsgAvanzamento MsgAvanzamento
        {
            // The same instance again, so Avanza and the cancellation flags operate on this worker
            // and its DoWorkEventArgs.
            get { return this; }
        }
    }
}
