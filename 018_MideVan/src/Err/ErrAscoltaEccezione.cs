/*
 * Counts each reported error, passes it on to an optional second receiver and, if asked, turns it
 * into an ApplicationException carrying the error text. Every typed method below builds its text
 * with the matching Err.StringaErr... helper and funnels into the three-argument Errore, so
 * counting, forwarding and throwing happen in one place. The error count is the only state that
 * changes after construction. Err.PattumieraErroriEsteso returns a fresh (null, false) instance on
 * each read, so its count always starts at zero and nothing is passed on.
 */
using System;

namespace MideVan
{
    /// <summary>
    /// Ricevitore di errori che li conta, li inoltra all'eventuale ricevitore dato e, se
    /// richiesto, trasforma ogni errore in un'eccezione. Con (null, false) si limita a contare,
    /// come serve ai metodi Controlla() senza ricevitore.
    /// </summary>
    public class ErrAscoltaEccezione : IErrAscoltatoreEsteso
    {
        /// <summary>
        /// Receiver that gets every error after it is counted here; null means no forwarding.
        /// </summary>
        private IErrAscoltatore m_inl;
        /// <summary>
        /// When true, every Errore call ends in an ApplicationException, so the caller's code after
        /// the report never runs.
        /// </summary>
        private bool m_lancia;
        /// <summary>
        /// Errors reported since construction or the last AzzeraErrori; it counts calls, not
        /// distinct messages, so a repeated error counts twice.
        /// </summary>
        private int m_nerr;

        /// <summary>
        /// Crea il ricevitore.
        /// </summary>
        /// <param name="inl">Ricevitore a cui inoltrare gli errori (null per nessuno).</param>
        /// <param name="lancia">Vero per sollevare un'eccezione a ogni errore.</param>
        public ErrAscoltaEccezione(IErrAscoltatore inl, bool lancia)
        {
            m_inl = inl;
            m_lancia = lancia;
            m_nerr = 0;
        }

        public int NumeroErrori
        {
            get { return m_nerr; }
        }

        public void AzzeraErrori()
        {
            m_nerr = 0;
        }

        /// <summary>
        /// An empty title is passed on unchanged, so the forwarding receiver decides what an empty
        /// title means.
        /// </summary>
        public void Errore(string testo, Err.LivelloErrore liv = Err.LivelloErrore.Errore)
        {
            Errore(testo, string.Empty, liv);
        }

        public void Errore(string testo, string titolo, Err.LivelloErrore liv)
        {
            // Conta prima di inoltrare, così il conto vale anche se l'inoltro o l'eccezione
            // interrompono il chiamante.
            m_nerr++;
            // The forwarding receiver keeps its own count, separate from this one.
            if (m_inl != null)
                m_inl.Errore(testo, titolo, liv);
            // Throwing comes after forwarding, so the receiver sees the error before the exception
            // unwinds the caller. If forwarding throws, that exception propagates instead and no
            // ApplicationException is raised.
            if (m_lancia)
                throw new ApplicationException(testo);
        }

        /// <summary>
        /// For i = -1 the text is "Indice -1 non valido.".
        /// </summary>
        public void ErroreIndiceInadatto(int i, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrIndiceInadatto(i), liv);
        }

        public void ErroreIndiceInadatto(int i, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrIndiceInadatto(i), titolo, liv);
        }

        /// <summary>
        /// The value is written with the default unit system's symbol for g, so the same number
        /// reads differently for different quantities.
        /// </summary>
        public void ErroreNumeroInadatto(double v, UMisGrandezza g, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroInadatto(v, g), liv);
        }

        public void ErroreNumeroInadatto(double v, UMisGrandezza g, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroInadatto(v, g), titolo, liv);
        }

        public void ErroreNumeroOltreLimiteInf(double v, double vmin, UMisGrandezza g, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiteInf(v, vmin, g), liv);
        }

        public void ErroreNumeroOltreLimiteInf(double v, double vmin, UMisGrandezza g, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiteInf(v, vmin, g), titolo, liv);
        }

        /// <summary>
        /// Overloads starting with msg put the caller's text in front of the standard message.
        /// Trailing blanks are trimmed and one space is added, so "Spessore: " becomes "Spessore:
        /// Valore ...". A null or empty msg leaves the standard text alone.
        /// </summary>
        public void ErroreNumeroOltreLimiteInf(string msg, double v, double vmin, UMisGrandezza g, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiteInf(v, vmin, g, msg), liv);
        }

        public void ErroreNumeroOltreLimiteInf(string msg, double v, double vmin, UMisGrandezza g, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiteInf(v, vmin, g, msg), titolo, liv);
        }

        public void ErroreNumeroOltreLimiteSup(double v, double vmax, UMisGrandezza g, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiteSup(v, vmax, g), liv);
        }

        public void ErroreNumeroOltreLimiteSup(double v, double vmax, UMisGrandezza g, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiteSup(v, vmax, g), titolo, liv);
        }

        public void ErroreNumeroOltreLimiteSup(string msg, double v, double vmax, UMisGrandezza g, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiteSup(v, vmax, g, msg), liv);
        }

        public void ErroreNumeroOltreLimiteSup(string msg, double v, double vmax, UMisGrandezza g, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiteSup(v, vmax, g, msg), titolo, liv);
        }

        /// <summary>
        /// The message shows both bounds as "[vmin; vmax]" with units. Nothing here checks that v
        /// really lies outside the interval.
        /// </summary>
        public void ErroreNumeroOltreLimiti(double v, double vmin, double vmax, UMisGrandezza g, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiti(v, vmin, vmax, g), liv);
        }

        public void ErroreNumeroOltreLimiti(double v, double vmin, double vmax, UMisGrandezza g, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiti(v, vmin, vmax, g), titolo, liv);
        }

        public void ErroreNumeroOltreLimiti(string msg, double v, double vmin, double vmax, UMisGrandezza g, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiti(v, vmin, vmax, g, msg), liv);
        }

        public void ErroreNumeroOltreLimiti(string msg, double v, double vmin, double vmax, UMisGrandezza g, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrNumeroOltreLimiti(v, vmin, vmax, g, msg), titolo, liv);
        }

        /// <summary>
        /// s is quoted as given, with no escaping of inner quotes.
        /// </summary>
        public void ErroreTestoInadatto(string s, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrTestoInadatto(s), liv);
        }

        public void ErroreTestoInadatto(string s, string titolo, Err.LivelloErrore liv)
        {
            Errore(Err.StringaErrTestoInadatto(s), titolo, liv);
        }
    }
}
