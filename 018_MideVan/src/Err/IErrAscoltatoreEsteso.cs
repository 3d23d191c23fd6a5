/*
 * Extends the basic error receiver with ready-made reports for common data faults. Each report's
 * text comes from the Err.StringaErr... helpers, so all implementations word these errors the same
 * way.
 */
namespace MideVan
{
    /// <summary>
    /// Ricevitore delle segnalazioni di errore con i messaggi standard sui dati (indici,
    /// numeri fuori dai limiti, testi con caratteri vietati).
    /// </summary>
    public interface IErrAscoltatoreEsteso : IErrAscoltatore
    {
        /// <summary>
        /// Every family comes in pairs: without a title, and with a title in place of the program's
        /// own. Unlike IErrAscoltatore.Errore, liv has no default here and must always be given.
        /// </summary>
        void ErroreIndiceInadatto(int i, Err.LivelloErrore liv);
        void ErroreIndiceInadatto(int i, string titolo, Err.LivelloErrore liv);

        void ErroreNumeroInadatto(double v, UMisGrandezza g, Err.LivelloErrore liv);
        void ErroreNumeroInadatto(double v, UMisGrandezza g, string titolo, Err.LivelloErrore liv);

        void ErroreNumeroOltreLimiteInf(double v, double vmin, UMisGrandezza g, Err.LivelloErrore liv);
        void ErroreNumeroOltreLimiteInf(double v, double vmin, UMisGrandezza g, string titolo, Err.LivelloErrore liv);
        /// <summary>
        /// Overloads with msg first add the caller's text before the standard message.
        /// </summary>
        void ErroreNumeroOltreLimiteInf(string msg, double v, double vmin, UMisGrandezza g, Err.LivelloErrore liv);
        void ErroreNumeroOltreLimiteInf(string msg, double v, double vmin, UMisGrandezza g, string titolo, Err.LivelloErrore liv);

        void ErroreNumeroOltreLimiteSup(double v, double vmax, UMisGrandezza g, Err.LivelloErrore liv);
        void ErroreNumeroOltreLimiteSup(double v, double vmax, UMisGrandezza g, string titolo, Err.LivelloErrore liv);
        void ErroreNumeroOltreLimiteSup(string msg, double v, double vmax, UMisGrandezza g, Err.LivelloErrore liv);
        void ErroreNumeroOltreLimiteSup(string msg, double v, double vmax, UMisGrandezza g, string titolo, Err.LivelloErrore liv);

        /// <summary>
        /// vmin and vmax are only printed, not compared with v.
        /// </summary>
        void ErroreNumeroOltreLimiti(double v, double vmin, double vmax, UMisGrandezza g, Err.LivelloErrore liv);
        void ErroreNumeroOltreLimiti(double v, double vmin, double vmax, UMisGrandezza g, string titolo, Err.LivelloErrore liv);
        void ErroreNumeroOltreLimiti(string msg, double v, double vmin, double vmax, UMisGrandezza g, Err.LivelloErrore liv);
        void ErroreNumeroOltreLimiti(string msg, double v, double vmin, double vmax, UMisGrandezza g, string titolo, Err.LivelloErrore liv);

        /// <summary>
        /// The rejected text is quoted in the message.
        /// </summary>
        void ErroreTestoInadatto(string s, Err.LivelloErrore liv);
        void ErroreTestoInadatto(string s, string titolo, Err.LivelloErrore liv);
    }
}
